''' <summary>
''' Request that moves a loyalty member to a new club and card number.
''' </summary>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://contracts.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class TransferMemberRequest
  Inherits Request

  ''' <summary>
  ''' These properties carry no Order, so the serializer's default member order applies.
  ''' </summary>
  Public Property LoyaltyMemberId As String
  Public Property NewClubId As String
  Public Property NewCardNumber As String
End Class
