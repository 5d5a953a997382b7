' Links a scheduled film to a sales profile at one cinema. ID is formatted as CinemaId, a hyphen,
' then the integer link id, and assignments to ID are ignored.
Namespace OData
Public Class ScheduledFilmSalesProfileLink
    Public Property ID() As String
        Get
            Return String.Format("{0}-{1}", Me.CinemaId, Me.ScheduledFilmSalesProfileLinkId)
        End Get
        Set(ByVal value As String)

        End Set
    End Property
    Public Property CinemaId() As String
    Public Property ScheduledFilmSalesProfileLinkId() As Integer
    Public Property ScheduledFilmId() As String
    Public Property SalesProfileId() As Integer
End Class
End Namespace
