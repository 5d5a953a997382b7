Imports System.Xml.Serialization

Imports DrataLin.DataTypes

''' <summary>
''' Does not inherit ClientRequest. The member to delete is identified only by MemberId.
''' </summary>
<XmlRoot("MemberDeleteRequest", [Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class MemberDeleteRequest

    ''' <summary>
    ''' The member Id to delete
    ''' </summary>
    Public Property MemberId As String

    ''' <summary>
    ''' The user making the request
    ''' </summary>
    Public Property OptionalUserSessionId As String

    ''' <summary>
    ''' Defaults to empty rather than Nothing.
    ''' </summary>
    Public Property CustomerLanguageTag As String = ""

End Class
