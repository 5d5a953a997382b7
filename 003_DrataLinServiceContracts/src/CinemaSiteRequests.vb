Imports DrataLin.DataTypes

''' <summary>
''' Every Optional property except OptionalBizDate and OptionalIncludeGiftStores defaults to
''' empty, false or zero, so a request with nothing set still serializes.
''' </summary>
<Xml.Serialization.XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.ServiceContracts/1/", IsNullable:=False)> _
Public Class GetCinemaListRequest

#Region "Public Properties"

    ' this parameter is used to return Cinemas that Movie name playing....
    Public Property OptionalMovieName() As String = ""

    Public Property OptionalOperatorCode() As String = ""
    Public Property OptionalIncludeOperator() As Boolean = False
    Public Property OptionalOrderByOperator() As Boolean = False
    Public Property OptionalClientClass() As String = ""
    ' [Jira GC-33] if specified the site will return a single cinema information 
    Public Property OptionalCinemaId() As String = "" ' GC-33

    ''' <summary>
    ''' Defaults to Nothing, not an empty string, so an unset business date stays
    ''' distinguishable from a blank one.
    ''' </summary>
    Public Property OptionalBizDate() As String = Nothing
    Public Property OptionalBizStartTimeOfDay() As Integer = 0 ' Hours,  12 o'clock midnight

    ''' <summary>
    ''' Gift stores are included unless the caller clears this flag.
    ''' </summary>
    Private m_IncludeGiftStores As Boolean = True

    Public Property OptionalIncludeGiftStores() As String
        Get
            Return m_IncludeGiftStores
        End Get
        Set(ByVal value As String)
            ' An empty or non-boolean value keeps the default instead of failing the request.
            Dim include As Boolean
            If Boolean.TryParse(value, include) OrElse IsNumeric(value) Then m_IncludeGiftStores = value
        End Set
    End Property

#End Region

End Class

''' <summary>
''' Both ids default to empty strings rather than Nothing.
''' </summary>
<Xml.Serialization.XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.ServiceContracts/1/", IsNullable:=False)> _
Public Class GetCinemaOpForSessionRequest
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

    Private m_SessionId As String = ""
    Public Property SessionId() As String
        Get
            Return m_SessionId
        End Get
        Set(ByVal value As String)
            m_SessionId = value
        End Set
    End Property

#End Region
End Class
