' Describes one showing of a scheduled film at a cinema, covering its showtime, business date,
' screen, seating, pricing, sales flags and attribute data. The constructor supplies empty lists
' for area categories, attributes and both attribute-name lists, so those members are non-null on
' a new instance. It also allows ticket sales by default. ID is derived from CinemaId and
' SessionId.
Namespace OData
Public Class Session
    Public Sub New()
        Me.AreaCategoryCodes = New List(Of String)
        Me.AllowTicketSales = True
        Me.Attributes = New List(Of Attribute)
        Me.SessionAttributesNames = New List(Of String)
        Me.ConceptAttributesNames = New List(Of String)
    End Sub

    ''' <summary>
    ''' Computed on each read as CinemaId, a hyphen, then SessionId, so cinema "A" and session "7"
    ''' give "A-7". The setter discards its value.
    ''' </summary>
    Public Property ID() As String
        Get
            Return String.Format("{0}-{1}", Me.CinemaId, Me.SessionId)
        End Get

        Set(ByVal value As String)

        End Set
    End Property

    Public Property CinemaId() As String
    Public Property ScheduledFilmId() As String
    Public Property SessionId() As String
    Public Property AreaCategoryCodes() As ICollection(Of String)
    Public Property Showtime() As DateTime
    Public Property IsAllocatedSeating() As Boolean
    Public Property AllowChildAdmits() As Boolean
    Public Property SeatsAvailable() As Integer
    Public Property AllowComplimentaryTickets() As Boolean
    Public Property EventId() As String
    Public Property PriceGroupCode() As String
    Public Property ScreenName() As String
    Public Property ScreenNameAlt() As String
    ''' <summary>
    ''' Nullable here, unlike the Byte screen number on ScreenAttribute, so a session can carry no
    ''' screen number.
    ''' </summary>
    Public Property ScreenNumber() As Nullable(Of Integer)
    Public Property CinemaOperatorCode() As String
    Public Property FormatCode() As String
    Public Property SalesChannels() As String
    Public Property Attributes() As ICollection(Of Attribute)
    Public Property SessionAttributesNames() As ICollection(Of String)
    Public Property ConceptAttributesNames() As ICollection(Of String)
    Public Property AllowTicketSales() As Boolean
    Public Property HasDynamicallyPricedTicketsAvailable() As Boolean
    Public Property PlayThroughId() As String
    Public Property SessionBusinessDate() As Date
    Public Property SessionDisplayPriority() As Integer
    Public Property GroupSessionsByAttribute() As Boolean
End Class
End Namespace
