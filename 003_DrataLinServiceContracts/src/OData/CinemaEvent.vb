' Plain data class for an event with names, a start date, a status code and links to cinemas. The
' constructor starts CinemaIDs and LinkedCinemas as empty lists, while both translation
' collections stay Nothing until assigned.
Imports DrataLin.DataTypes

Namespace OData
    Public Class CinemaEvent

        Public Sub New()

            Me.CinemaIDs = New List(Of System.String)
            Me.LinkedCinemas = New List(Of Cinema)
        End Sub


        Public Property ID As System.String


        Public Property Name As System.String


        Public Property NameAlt As System.String


        Public Property Description As System.String


        Public Property DescriptionAlt As System.String


        ''' <summary>
        ''' Nothing when no start date is set, which keeps it distinct from the default value of
        ''' Date.
        ''' </summary>
        Public Property StartDate As System.Nullable(Of Date)


        Public Property Status As System.Int32


        Public Property CinemaIDs As ICollection(Of String)

        Public Property LinkedCinemas As ICollection(Of Cinema)


        Public Property HasSeasonPassTicketsAvailable As System.Boolean

        Public Property NameTranslations As ICollection(Of Translation)


        Public Property DescriptionTranslations As ICollection(Of Translation)
    End Class
End Namespace
