' Response holding the scheduled films for a season pass deal; Films is Nothing until assigned.
Imports DrataLin.DataTypes
Imports DrataLin.ServiceContracts.OData

Namespace Data

    'GC-27
    Public Class GetSeasonPassDealFilmSessionsResponse
#Region "Public Properties"

        Public Property Films() As System.Collections.Generic.IEnumerable(Of ScheduledFilm)

#End Region
    End Class

End Namespace
