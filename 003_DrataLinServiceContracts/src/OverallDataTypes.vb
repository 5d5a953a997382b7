''' <summary>
''' Contracts for fetching cinema site groups, where the request has no members and the response
''' returns a result code, the groups, and links pairing each cinema id with a group id.
''' </summary>
<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetCinemaSiteGroupsRequest

End Class

Public Class GetCinemaSiteGroupsResponse
#Region "Public Properties"
    ''' <summary>
    ''' The Order values fix the element sequence in the XML: result code first, then the group
    ''' array, then the link array.
    ''' </summary>
    <Xml.Serialization.XmlElementAttribute(Order:=0)>
    Public Property ResultCode() As Integer

    <Xml.Serialization.XmlArrayAttribute(Order:=1)>
    Public Property CinemaSiteGroups() As Collections.Generic.List(Of CinemaSiteGroupLine)

    <Xml.Serialization.XmlArrayAttribute(Order:=2)>
    Public Property CinemaSiteGroupLinks() As Collections.Generic.List(Of CinemaSiteGroupLinkLine)
#End Region

End Class

Public Class CinemaSiteGroupLine
#Region "Public Properties"
    <Xml.Serialization.XmlElement(Order:=0)>
    Public Property CinemaSiteGroupId() As String

    <Xml.Serialization.XmlElement(Order:=1)>
    Public Property Name() As String

    <Xml.Serialization.XmlElement(Order:=2)>
    Public Property AreaCode() As String
#End Region
End Class

''' <summary>
''' Each link ties one CinemaId to one CinemaSiteGroupId, the same id carried by a
''' CinemaSiteGroupLine.
''' </summary>
Public Class CinemaSiteGroupLinkLine
#Region "Public Properties"
    <Xml.Serialization.XmlElement(Order:=0)>
    Public Property CinemaId() As String

    <Xml.Serialization.XmlElement(Order:=1)>
    Public Property CinemaSiteGroupId() As String
#End Region

End Class
