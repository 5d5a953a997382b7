' Returns a result code, the loyalty member and an error description as the LoyaltyResponse XML
' root, written in that fixed order.
Imports System.Xml.Serialization

Imports DrataLin.DataTypes

<XmlRoot("LoyaltyResponse", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class LoyaltyResponse

    <XmlElementAttribute(Order:=0)> _
    Public Overloads Property Result As ResultCode

    <XmlElementAttribute(Order:=1)> _
    Public Overloads Property LoyaltyMember As LoyaltyMember


    <XmlElementAttribute(Order:=2)> _
    Public Overloads Property ErrorDescription As String

End Class
