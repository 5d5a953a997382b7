' Requests for movie information and movie lists. GetMovieInfoListRequest filters by movie name,
' type flag and client class, and its flag starts at NotSet. GetMovieListRequest narrows by
' cinema, operator, client class and business date, can order by operator, and includes gift
' stores by default.
Imports DrataLin.DataTypes

' [NZ-522]
<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetMovieInfoListRequest

#Region "Public Properties"

    ' to bring specific movieName MovieInfo
    Public Property OptionalMovieName() As String = ""

    ' [NZ-365]
    ' to bring specific MovieFlag class (such as NowShowing movies)
    Public Property OptionalTypeFlag() As MovieTypeFlag = MovieTypeFlag.NotSet

    '[Jira NZ-387]
    Public Property OptionalClientClass() As String = ""

#End Region
End Class

''' <summary>
''' Each option is a private field behind a pass-through property, so the defaults come from the
''' field initialisers: empty strings, False and zero, with gift stores switched on.
''' </summary>
<Xml.Serialization.XmlRootAttribute([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)>
Public Class GetMovieListRequest

#Region "Public Properties"
    Private m_CinemaId As String = ""
    Public Property OptionalCinemaId() As String
        Get
            Return m_CinemaId
        End Get
        Set(ByVal value As String)
            m_CinemaId = value
        End Set
    End Property

    Private m_OperatorCode As String = ""
    Public Property OptionalOperatorCode() As String
        Get
            Return m_OperatorCode
        End Get
        Set(ByVal value As String)
            m_OperatorCode = value
        End Set
    End Property

    Private m_OrderByOperator As Boolean = False
    Public Property OptionalOrderByOperator() As Boolean
        Get
            Return m_OrderByOperator
        End Get
        Set(ByVal value As Boolean)
            m_OrderByOperator = value
        End Set
    End Property

    Private m_ClientClass As String = ""
    Public Property OptionalClientClass() As String
        Get
            Return m_ClientClass
        End Get
        Set(ByVal value As String)
            m_ClientClass = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing rather than an empty string, so an unset business date stays distinct from
    ''' a blank one.
    ''' </summary>
    Private m_BizDate As String = Nothing
    Public Property OptionalBizDate() As String
        Get
            Return m_BizDate
        End Get
        Set(ByVal value As String)
            m_BizDate = value
        End Set
    End Property

    ''' <summary>
    ''' Zero by default, and the setter stores any integer without a range check.
    ''' </summary>
    Private m_BizStartTimeOfDay As Integer = 0
    Public Property OptionalBizStartTimeOfDay() As Integer
        Get
            Return m_BizStartTimeOfDay
        End Get
        Set(ByVal value As Integer)
            m_BizStartTimeOfDay = value
        End Set
    End Property

    ''' <summary>
    ''' Starts True, so gift stores are included unless a caller turns them off, and unlike the
    ''' string-typed option on GetCinemaListRequest this one takes a Boolean directly.
    ''' </summary>
    Private m_IncludeGiftStores As Boolean = True
    Public Property OptionalIncludeGiftStores() As Boolean
        Get
            Return m_IncludeGiftStores
        End Get
        Set(ByVal value As Boolean)
            m_IncludeGiftStores = value
        End Set
    End Property

#End Region
End Class
