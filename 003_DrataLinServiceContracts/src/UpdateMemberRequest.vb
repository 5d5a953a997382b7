''' <summary>
''' Loyalty request adding one flag for whether preferences are updated too.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class UpdateMemberRequest
  Inherits LoyaltyRequest
  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property UpdatePreferences() As Boolean

End Class
