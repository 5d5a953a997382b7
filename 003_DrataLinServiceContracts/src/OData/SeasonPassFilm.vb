' Represents one film listed in a season pass film group by its code, with its title and title
' translations.
Imports DrataLin.DataTypes

Namespace OData
Public Class SeasonPassFilm
    Public Property CinemaId() As String
    Public Property SeasonPassFilmId() As Integer
    Public Property FilmCode() As String
    Public Property Title() As String
    Public Property TitleAlt() As String
    Public Property TitleTranslations() As ICollection(Of Translation)
End Class
End Namespace
