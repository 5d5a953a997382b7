' Request for the concession items of one cinema, also carrying the client id and the ordering
' user's id.
Imports DrataLin.ServiceContracts.OData
Imports DrataLin.DataTypes

<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetConcessionItemsListRequest
#Region "Public Properties"
    ''' <summary>
    ''' Each id sits in a private field behind a pass-through property and defaults to an empty
    ''' string, so a request with nothing set still has a value for every element.
    ''' </summary>
    Private m_CinemaId As String = ""
    Public Property CinemaId() As String
        Get
            Return m_CinemaId
        End Get
        Set(ByVal value As String)
            m_CinemaId = value
        End Set
    End Property
    Private m_ClientID As String = ""
    Public Property ClientID() As String
        Get
            Return m_ClientID
        End Get
        Set(ByVal value As String)
            m_ClientID = value
        End Set
    End Property
    Private m_OrderUserId As String = ""
    Public Property OrderUserId() As String
        Get
            Return m_OrderUserId
        End Get
        Set(ByVal value As String)
            m_OrderUserId = value
        End Set
    End Property

#End Region
End Class
