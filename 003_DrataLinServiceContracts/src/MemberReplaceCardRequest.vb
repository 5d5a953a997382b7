' Names a member and the new card number for a card replacement; it has no base type and no
' explicit element order.
Imports System.Xml.Serialization

Imports DrataLin.DataTypes

<XmlRoot("MemberReplaceCardRequest", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class MemberReplaceCardRequest

    Public Property MemberId As String

    Public Property NewCardNumber As String

    Public Property CustomerLanguageTag As String = ""

End Class
