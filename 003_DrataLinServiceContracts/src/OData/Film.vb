' Plain data classes for the OData film feed: a film with its text in primary, alternate and
' translated forms, a summary of its customer rating counts, a genre, a link between a film and a
' person, and a language entry. None of them holds logic apart from two derived properties. The
' first is a Twitter tag that falls back to the title. The second is a link ID built from the
' link's three key fields.
Imports System.Collections.Generic
Imports DrataLin.DataTypes
Imports DrataLin.DataTypes.Loyalty.CustomerRatings

Namespace OData
    Public Class Film
        Public Property ID As String
        Public Property ShortCode As String
        Public Property Title As String
        Public Property Rating As String
        Public Property RatingDescription As String
        Public Property Synopsis As String
        Public Property ShortSynopsis As String
        Public Property HOFilmCode As String   'aka ContentProviderFilmCodes
        Public Property CorporateFilmId As String
        Public Property RunTime As Nullable(Of Int32)
        Public Property OpeningDate As Nullable(Of DateTime)
        Public Property TrailerUrl As String
        Public Property IsComingSoon As Boolean
        Public Property IsScheduledAtCinema As Boolean

        Public Property TitleAlt As String
        Public Property RatingAlt As String
        Public Property RatingDescriptionAlt As String
        Public Property SynopsisAlt As String
        Public Property ShortSynopsisAlt As String

        Public Property WebsiteUrl As String   'URL

        Public Property GenreId As String

        Private _twitterTag As String

        Public Property TwitterTag() As String
            Get
                ' An empty or Nothing tag is never returned; the getter gives Title instead, so
                ' setting "" makes the tag follow the title again.
                If String.IsNullOrEmpty(_twitterTag) Then
                    Return Title
                Else
                    Return _twitterTag
                End If
            End Get
            Set(ByVal value As String)
                _twitterTag = value
            End Set
        End Property

        Public Property TitleTranslations As ICollection(Of Translation)
        Public Property SynopsisTranslations As ICollection(Of Translation)
        Public Property RatingDescriptionTranslations As ICollection(Of Translation)

        ''' <summary>
        ''' Created with each Film instance, so it can be read without a null check unless the
        ''' property is later set to Nothing.
        ''' </summary>
        Public Property CustomerRatingStatistics As New FilmRatingStatistics

        Public Property CustomerRatingTrailerStatistics As New FilmTrailerRatingStatistics
        Public Property FilmWebId As String
    End Class

    Public Class FilmCustomerRatingSummary
        Public Property FilmRatingCount As Integer
        Public Property FilmRatingAverage As Decimal?
        Public Property TrailerRatingCount As Integer
        Public Property TrailerRatingPositiveCount As Integer
    End Class


    Public Class FilmGenre

        Public Property ID As String
        Public Property Name As String
        Public Property NameTranslations As ICollection(Of Translation)
        Public Property Description As String
        Public Property DescriptionTranslations As ICollection(Of Translation)

    End Class

    'NOTE: This is essentially an export model to allow the odata endpoint to be used to export film person links.
    Public Class FilmPersonLink
        Public Property ID() As String
            Get
                ' ID is computed by joining the three key fields with hyphens, e.g. FilmId "F1",
                ' PersonId "P2", PersonType "Actor" gives "F1-P2-Actor"; the setter discards its
                ' value, so assigning ID has no effect.
                Return Me.FilmId & "-" & Me.PersonId & "-" & Me.PersonType
            End Get
            Set(ByVal value As String)
            End Set
        End Property

        Public Property FilmId As String
        Public Property PersonId As String
        Public Property PersonType As String
    End Class

    Public Class Language
        Public Property ID As String
        Public Property FileName As String
    End Class

End Namespace
