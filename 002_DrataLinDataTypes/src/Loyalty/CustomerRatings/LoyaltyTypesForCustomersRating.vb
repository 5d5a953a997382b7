' Carry customer ratings of a visit, a film and a film trailer, plus aggregate statistics for
' films and trailers, as plain XML-serializable data. Score and Liked are nullable, so an unrated
' entry stays distinct from a zero score or a dislike.
Imports System.Xml.Serialization

Namespace Loyalty.CustomerRatings

    <XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
    Public Class ExperienceRating
        ''' <summary>
        ''' Once Order is set on one element, XmlSerializer requires it on every serialized member
        ''' of the class, so any new property here needs the next Order value.
        ''' </summary>
        <XmlElement(Order:=0)>
        Public Property LoyaltyCinemaId As Integer
        <XmlElement(Order:=1)>
        Public Property CinemaTransactionNumber As Integer
        <XmlElement(Order:=2)>
        Public Property Score As Nullable(Of Integer)
        <XmlElement(Order:=3)>
        Public Property Comment As String
        <XmlElement(Order:=4)>
        Public Property SessionTime As Nullable(Of DateTime)
        <XmlElement(Order:=5)>
        Public Property RatingType As String
    End Class

    <XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
    Public Class FilmRating
        <XmlElement(Order:=0)>
        Public Property FilmIdentifier As LoyaltyFilmIdentifier
        <XmlElement(Order:=1)>
        Public Property Score As Nullable(Of Integer)
        <XmlElement(Order:=2)>
        Public Property Comment As String
    End Class

    Public Class FilmRatingStatistics
        Public Property RatingCount As Integer
        Public Property AverageScore As Nullable(Of Decimal)
    End Class

    <XmlRoot(Namespace:="http://webclient.example/services/DrataLin.DataTypes/1/", IsNullable:=False)>
    Public Class FilmTrailerRating
        <XmlElement(Order:=0)>
        Public Property FilmIdentifier As LoyaltyFilmIdentifier
        ''' <summary>
        ''' Nothing means no answer was given, which is distinct from False.
        ''' </summary>
        <XmlElement(Order:=1)>
        Public Property Liked As Nullable(Of Boolean)
        <XmlElement(Order:=2)>
        Public Property Comment As String
    End Class

    Public Class FilmTrailerRatingStatistics
        Public Property RatingCount As Integer
        Public Property RatingCountLiked As Integer
    End Class

End Namespace
