' Loyalty response adding the web account activation flag and the validated member.
Imports DrataLin.DataTypes

<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class ValidateMemberResponse
  Inherits LoyaltyResponse

  Public Property IsWebAccountActivated() As Boolean

  Public Property Member() As LoyaltyMember

End Class
