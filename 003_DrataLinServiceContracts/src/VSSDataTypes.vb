Imports System.Xml.Serialization

''' <summary>
''' Web method input request object
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class VSSDataRequest

    ''' <summary>
    ''' No Order attributes here, so XmlSerializer writes public properties in declaration order;
    ''' that is why the remarks forbid moving them.
    ''' </summary>
    Private m_blnRefresh As Boolean

    ''' <summary>
    ''' Nothing until assigned; the serializer then omits the element entirely.
    ''' </summary>
    Private m_lstCinemaRequests() As VSSCinemaRequest

    ''' <summary>
    ''' Cinema Request
    ''' </summary>
    ''' <remarks>
    ''' Position of this class member in the class cannot be change as this will affect the webservice.
    ''' May cause XML deserialization issue
    ''' </remarks>
    Public Property CinemaRequestList() As VSSCinemaRequest()
        Get
            Return m_lstCinemaRequests
        End Get
        Set(value As VSSCinemaRequest())
            m_lstCinemaRequests = value
        End Set
    End Property

    ''' <summary>
    ''' When this flag is not set to True, server will only return newly added data after the last service call
    ''' </summary>
    ''' <remarks>
    ''' Position of this class member in the class cannot be change as this will affect the webservice.
    ''' May cause XML deserialization issue
    ''' </remarks>
    Public Property ForceRefresh() As Boolean
        Get
            ' Defaults to False, giving the incremental behaviour described above.
            Return m_blnRefresh
        End Get
        Set(value As Boolean)
            m_blnRefresh = value
        End Set
    End Property
End Class
''' <summary>
''' Web method response object
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class VSSDataResponse

    ''' <summary>
    ''' Response message from the system
    ''' </summary>
    ''' <remarks>
    ''' Position of this class member in the class cannot be change as this will affect the webservice.
    ''' May cause XML deserialization issue
    ''' </remarks>
    Public Property ResponseMessage() As String
        Get
            Return m_strMessage
        End Get
        Set(value As String)
            m_strMessage = value
        End Set
    End Property
    ''' <summary>
    ''' Private fields are not serialized, so where they sit does not affect element order; only
    ''' property position matters.
    ''' </summary>
    Private m_strMessage As String = [String].Empty

    ''' <summary>
    ''' Response code number
    ''' </summary>
    ''' <remarks>
    ''' Position of this class member in the class cannot be change as this will affect the webservice.
    ''' May cause XML deserialization issue
    ''' </remarks>
    Public Property ResponseCode() As Integer
        Get
            Return m_intCode
        End Get
        Set(value As Integer)
            m_intCode = value
        End Set
    End Property
    ''' <summary>
    ''' Starts at -1 so a response whose code was never set is not mistaken for zero.
    ''' </summary>
    Private m_intCode As Integer = -1


    ''' <summary>
    ''' List of cinema data responses
    ''' </summary>
    ''' <remarks>
    ''' Position of this class member in the class cannot be change as this will affect the webservice.
    ''' May cause XML deserialization issue
    ''' </remarks>
    Public Property CinemaResponseList() As VSSCinemaResponse()
        Get
            Return m_aVSSCinemaResponse
        End Get
        Set(ByVal value As VSSCinemaResponse())
            m_aVSSCinemaResponse = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until assigned, in which case no list element is written.
    ''' </summary>
    Private m_aVSSCinemaResponse() As VSSCinemaResponse

End Class

''' <summary>
''' Cinema data request
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class VSSCinemaRequest

    ''' <summary>
    ''' XmlRoot applies only when this type is the document root; as an array item it takes its
    ''' container's namespace. Empty defaults mean both elements are always written.
    ''' </summary>
    Public Property CinemaServerID As String = ""

    Public Property LastFileName As String = ""

End Class

''' <summary>
''' Cinema data response
''' </summary>
<XmlRoot([Namespace]:="http://services.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class VSSCinemaResponse

    Public Property CinemaServerID As String = ""

    Public Property ResponseMessage As String = ""

    ''' <summary>
    ''' Starts at -1, as in VSSDataResponse, so an unset code differs from zero.
    ''' </summary>
    Public Property ResponseCode As Integer = -1

    ''' <summary>
    ''' A byte array is written as base64 text; Nothing omits the element.
    ''' </summary>
    Public Property BinaryData As Byte()

    Public Property FileName As String = ""

    Public Property FileDateString As String = ""

    Public Property CompressionUtility As String = ""

End Class
