' Groups a season pass promotion at one cinema with its single ticket-type group and any number of
' film groups.
Namespace OData
Public Class SeasonPassDeal
    Public Property ID As String
    Public Property CinemaId() As String
    Public Property PromotionId() As String
    Public Property CinemaEventCode As String
    Public Property SeasonPassDealTicketTypeGroup As SeasonPassDealTicketTypeGroup
    Public Property SeasonPassDealFilmGroups As IEnumerable(Of SeasonPassDealFilmGroup)
End Class
End Namespace
