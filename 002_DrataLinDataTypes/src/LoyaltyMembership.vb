' Defines an XML-serializable record of one membership for a member: its card, its club and its
' expiry. LoyaltyMember holds these in its Memberships array.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://cinemaservices.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class LoyaltyMembership

#Region " Constructor "

    Public Sub New()

    End Sub

#End Region

#Region " Properties "
    <XmlElement(Order:=0)> _
      Public Property Id As String
    <XmlElement(Order:=1)> _
      Public Property CardNumber As String
    <XmlElement(Order:=2)> _
      Public Property ClubId As String
    <XmlElement(Order:=3)> _
      Public Property ClubName As String
    ''' <summary>
    ''' Not nullable, so a membership with no expiry set is written as DateTime.MinValue.
    ''' </summary>
    <XmlElement(Order:=4)> _
      Public Property ExpiryDate As DateTime

#End Region

End Class
