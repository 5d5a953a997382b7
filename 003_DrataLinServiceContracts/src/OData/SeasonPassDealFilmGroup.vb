' Defines a set of films within a season pass deal, with minimum-required and maximum-available
' counts and a list comment in plain, alternate and translated forms.
Imports DrataLin.DataTypes

Namespace OData
Public Class SeasonPassDealFilmGroup
    Public Property CinemaId() As String
    Public Property SeasonPassDealFilmGroupId() As Integer
    Public Property MinimumNumberRequired() As Integer
    Public Property MaximumNumberAvailable() As Integer
    Public Property ListComment() As String
    Public Property ListCommentAlt() As String
    Public Property ListCommentTranslations() As ICollection(Of Translation)
    Public Property Films() As IEnumerable(Of SeasonPassFilm)
End Class
End Namespace
