' Request for events at one cinema, filtered by movie type and optionally by movie name, operator,
' event code and client class.
Imports System.ServiceModel
Imports DrataLin.DataTypes

<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetEventListRequest
#Region "Public Properties"
    Public Property CinemaId() As String = ""
    ''' <summary>
    ''' Defaults to NowShowing, while every string option defaults to empty.
    ''' </summary>
    Public Property TypeFlag() As MovieTypeFlag = MovieTypeFlag.NowShowing
    Public Property OptionalMovieName() As String = ""
    Public Property OptionalOperatorCode() As String = ""
    Public Property OptionalEventCode() As String = ""
    Public Property OptionalClientClass() As String = ""

#End Region

End Class
