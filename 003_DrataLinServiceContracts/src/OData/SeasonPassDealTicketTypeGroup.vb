' Defines the group of ticket types offered by a season pass deal, with its list comment in plain,
' alternate and translated forms.
Imports DrataLin.DataTypes

Namespace OData
Public Class SeasonPassDealTicketTypeGroup
    Public Property CinemaId() As String
    Public Property SeasonPassDealTicketTypeGroupId() As Integer
    Public Property ListComment() As String
    Public Property ListCommentAlt() As String
    Public Property ListCommentTranslations() As ICollection(Of Translation)
    Public Property TicketTypes() As IEnumerable(Of SeasonPassTicketType)
End Class
End Namespace
