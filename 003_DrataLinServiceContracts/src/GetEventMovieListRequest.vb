''' <summary>
''' Request for the movies of one event at one cinema, with an optional client class, where each
''' value is held in a private field that starts as an empty string and is stored and returned
''' unchanged.
''' </summary>
<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetEventMovieListRequest
#Region "Public Properties"
    Private m_CinemaId As String = ""
    Public Property CinemaId() As String
        Get
            Return m_CinemaId
        End Get
        Set(ByVal value As String)
            m_CinemaId = value
        End Set
    End Property
    Private m_EventCode As String = ""
    Public Property EventCode() As String
        Get
            Return m_EventCode
        End Get
        Set(ByVal value As String)
            m_EventCode = value
        End Set
    End Property
    ''' <summary>
    ''' The field is named m_ClientClass, but the serialized element takes the public property name
    ''' OptionalClientClass.
    ''' </summary>
    Private m_ClientClass As String = ""
    Public Property OptionalClientClass() As String
        Get
            Return m_ClientClass
        End Get
        Set(ByVal value As String)
            m_ClientClass = value
        End Set
    End Property
#End Region

End Class
