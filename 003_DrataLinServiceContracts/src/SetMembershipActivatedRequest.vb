' Loyalty request that sets a member's activation flag, with fixed element order for IsActivated
' before MemberId.
Imports DrataLin.DataTypes

<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class SetMembershipActivatedRequest
  Inherits LoyaltyRequest

  <System.Xml.Serialization.XmlElementAttribute(Order:=0)> _
  Public Property IsActivated As Boolean


  <System.Xml.Serialization.XmlElementAttribute(Order:=1)> _
  Public Property MemberId As String

End Class
