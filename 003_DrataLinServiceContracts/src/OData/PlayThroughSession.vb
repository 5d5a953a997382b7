Namespace OData
    Public Class PlayThroughSession

        'NOTE: This Id is actually the cinema and session id pair. (So can be thought of as the Id of the session. the id is calculated to make the session embeddable in session edi files.
        Public Property ID As String
            Get
                ' The setter discards input so the key cannot drift from its parts. For example,
                ' cinema "0001" and session "123" give "0001-123".
                Return CinemaId & "-" & SessionId
            End Get
            Set(value As String)
            End Set
        End Property
        ''' <summary>
        ''' The HO Cinema Id of the venue.
        ''' </summary>
        ''' <value>Foreign key to Cinema.ID</value>
        Public Property CinemaId As String
        Public Property ScheduledFilmId As String
        Public Property SessionId As String
        Public Property PlayThroughId As String
        ''' <summary>
        ''' Showtime is a non-nullable Date, so if it is never set it reads as Date.MinValue rather
        ''' than Nothing.
        ''' </summary>
        Public Property Showtime As Date
        Public Property IsAllocatedSeating As Boolean
        Public Property AllowChildAdmits As Boolean
        ''' <summary>
        ''' This defaults to 0 when not set.
        ''' </summary>
        Public Property SeatsAvailable As Integer

        ''' <summary>
        ''' Event Id for special screenings or meetings. The package type - HOPT_WF_CONSTANT.HO_WEBUSE = 'Y' indicates that the session/session type can be displayed .
        ''' In Ixnoro, this is a ip_session.package_id [lookup: ip_package.package_id ]
        ''' </summary>
        ''' <value>Session/Screening event-id </value>
        Public Property EventId As String
        Public Property ScreenName As String
        Public Property ScreenNameAlt As String
        ''' <summary>
        ''' ScreenNumber may be Nothing even when ScreenName is filled.
        ''' </summary>
        Public Property ScreenNumber As Nullable(Of Int32)
        Public Property CinemaOperatorCode As String
        Public Property FormatCode As String
    End Class
End Namespace
