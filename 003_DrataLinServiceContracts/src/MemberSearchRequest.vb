' Holds optional search criteria for finding a loyalty member within a session, plus a language
' tag, serialized in the element order each Order value fixes.
Imports System.Xml
Imports System.Xml.Serialization

<XmlRoot("MemberSearchRequest", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class MemberSearchRequest
    Inherits ClientRequest

    <XmlElement(Order:=0)> _
    Public Property UserSessionId As String = ""


    ''' <summary>
    ''' Empty-string defaults mean each unset criterion is written as an empty element instead of
    ''' being left out of the XML.
    ''' </summary>
    <XmlElement(Order:=1)> _
    Public Property OptionalFirstName As String = ""

    <XmlElement(Order:=2)> _
    Public Property OptionalLastName As String = ""

    <XmlElement(Order:=3)> _
    Public Property OptionalPhone As String = ""

    <XmlElement(Order:=4)> _
    Public Property OptionalEmail As String = ""

    <XmlElement(Order:=5)> _
    Public Property OptionalUserName As String = ""

    <XmlElement(Order:=6)> _
    Public Property OptionalCardNumber As String = ""


    <XmlElement(Order:=7)> _
    Public Property CustomerLanguageTag As String = ""

End Class
