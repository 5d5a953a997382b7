' Describes a film scheduled at one cinema, bundling its sessions, cast, display texts, booking
' dates and customer rating statistics into a single object. The constructor gives the main
' collections and both statistics objects non-null starting values, so callers can add to them
' directly. ID is computed from the cinema and film keys rather than stored. PlayThroughFilms
' nests further instances of this same type.
Imports DrataLin.DataTypes.Loyalty.CustomerRatings

Namespace OData
Public Class ScheduledFilm
    ''' <summary>
    ''' Sessions, Starring and PlayThroughFilms start as empty lists, and both statistics objects
    ''' are created up front. FirstDaysSessions and FutureSessions are not set here and stay Nothing
    ''' until assigned. Ticket sales default to allowed.
    ''' </summary>
    Public Sub New()
        Me.Sessions = New List(Of Session)
        Me.Starring = New List(Of Person)
        Me.PlayThroughFilms = New List(Of ScheduledFilm)
        Me.CustomerRatingStatistics = New FilmRatingStatistics
        Me.CustomerRatingTrailerStatistics = New FilmTrailerRatingStatistics
        Me.AllowTicketSales = True
    End Sub

    ''' <summary>
    ''' Built on every read as CinemaId, a hyphen, then ScheduledFilmId, so cinema "A" and film "B"
    ''' give "A-B". Values assigned to it are discarded.
    ''' </summary>
    Public Property ID() As String
        Get
            Return String.Format("{0}-{1}", Me.CinemaId, Me.ScheduledFilmId)
        End Get

        Set(ByVal value As String)

        End Set
    End Property

    Public Property ScheduledFilmId() As String
    Public Property CinemaId() As String
    Public Property Sessions() As ICollection(Of Session)
    Public Property FirstDaysSessions() As ICollection(Of Session)
    Public Property FutureSessions() As ICollection(Of Session)
    Public Property HasFutureSessions() As Boolean
    Public Property Title() As String
    Public Property TitleAlt() As String
    Public Property Rating() As String
    Public Property RatingAlt() As String
    Public Property RatingDescription() As String
    Public Property RatingDescriptionAlt() As String
    Public Property Synopsis() As String
    Public Property SynopsisAlt() As String
    Public Property OpeningDate() As Nullable(Of Date)
    Public Property FilmHOPK() As String
    Public Property FilmHOCode() As String
    Public Property ShortCode() As String
    Public Property RunTime() As String
    Public Property TrailerUrl() As String
    Public Property Starring() As ICollection(Of Person)
    Public Property DisplaySequence() As Nullable(Of Integer)
    Public Property TwitterTag() As String
    Public Property HasSessionsAvailable() As Boolean
    Public Property CinemaName() As String
    Public Property CinemaNameAlt() As String
    Public Property AllowTicketSales() As Boolean
    Public Property AdvertiseAdvanceBookingDate() As Boolean
    Public Property AdvanceBookingDate() As Nullable(Of Date)
    Public Property LoyaltyAdvanceBookingDate() As Nullable(Of Date)
    Public Property HasDynamicallyPricedTicketsAvailable() As Boolean
    Public Property IsPlayThroughMarketingFilm() As Boolean
    Public Property PlayThroughFilms() As ICollection(Of ScheduledFilm)
    Public Property CustomerRatingStatistics() As FilmRatingStatistics
    Public Property CustomerRatingTrailerStatistics() As FilmTrailerRatingStatistics
End Class
End Namespace
