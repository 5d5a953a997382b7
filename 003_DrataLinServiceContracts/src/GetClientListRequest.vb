' Request to list clients, optionally narrowed by client id or description, both of which default
' to empty strings.
Imports DrataLin.DataTypes

' [Jira GC-20]
<Xml.Serialization.XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetClientListRequest

#Region "Public Properties"
    Public Property OptionalClientId() As String = ""
    Public Property OptionalClientDescription() As String = ""

#End Region
End Class
