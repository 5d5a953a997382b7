' Replies to a card replacement as the MemberReplaceCardResponse XML root, with the result code
' written before any error description.
Imports System.Xml.Serialization

Imports DrataLin.DataTypes

<XmlRoot("MemberReplaceCardResponse", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class MemberReplaceCardResponse

    <XmlElementAttribute(Order:=0)> _
    Public Overloads Property Result As ResultCode

    <XmlElementAttribute(Order:=1)> _
    Public Overloads Property ErrorDescription As String

End Class
