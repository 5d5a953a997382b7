' Replies to a member delete as the MemberDeleteResponse XML root: a result code followed by an
' error description, in that order.
Imports System.Xml.Serialization

Imports DrataLin.DataTypes

<XmlRoot("MemberDeleteResponse", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class MemberDeleteResponse

    <XmlElementAttribute(Order:=0)> _
    Public Overloads Property Result As ResultCode

    <XmlElementAttribute(Order:=1)> _
    Public Overloads Property ErrorDescription As String

End Class
