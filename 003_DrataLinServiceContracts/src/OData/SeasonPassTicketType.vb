' Describes a ticket type within a season pass ticket-type group, naming its ticket type and price
' group codes. The minimum and maximum prices are nullable integer amounts in cents, so either may
' be absent and 1250 stands for 12.50.
Imports DrataLin.DataTypes

Namespace OData
Public Class SeasonPassTicketType
    Public Property CinemaId() As String
    Public Property SeasonPassTicketTypeId() As Integer
    Public Property TicketTypeCode() As String
    Public Property PriceGroupCode() As String
    Public Property Description() As String
    Public Property DescriptionAlt() As String
    Public Property DescriptionTranslations() As ICollection(Of Translation)
    Public Property MinimumPriceInCents() As Nullable(Of Integer)
    Public Property MaximumPriceInCents() As Nullable(Of Integer)
End Class
End Namespace
