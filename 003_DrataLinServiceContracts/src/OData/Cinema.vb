' Plain data class for a cinema record that nests its scheduled films, screen attributes, concept
' attributes and translation sets. Only the constructor has logic: it gives ScheduledFilms and
' ScreenAttributes empty lists so callers can add to them at once, while every other collection
' starts as Nothing.
Imports DrataLin.DataTypes

Namespace OData
    Public Class Cinema

        ''' <summary>
        ''' Without these two assignments, adding a film or screen attribute to a new Cinema would
        ''' throw a NullReferenceException; the remaining collections are not set here.
        ''' </summary>
        Public Sub New()

            Me.ScheduledFilms = New List(Of DrataLin.ServiceContracts.OData.ScheduledFilm)
            Me.ScreenAttributes = New List(Of DrataLin.ServiceContracts.OData.ScreenAttribute)
        End Sub


        Public Property ID As System.String


        Public Property CinemaNationalId As System.String


        Public Property Name As System.String


        Public Property NameAlt As System.String


        Public Overloads Property ScheduledFilms As ICollection(Of DrataLin.ServiceContracts.OData.ScheduledFilm)


        Public Property PhoneNumber As System.String


        Public Property EmailAddress As System.String


        Public Property Address1 As System.String


        Public Property Address2 As System.String


        Public Property City As System.String


        ''' <summary>
        ''' Nullable so a missing coordinate stays Nothing rather than being read as 0, which would
        ''' be a real position on the equator or prime meridian.
        ''' </summary>
        Public Property Latitude As System.Nullable(Of Decimal)


        Public Property Longitude As System.Nullable(Of Decimal)


        Public Property ParkingInfo As System.String


        Public Property LoyaltyCode As System.String


        Public Property IsGiftStore As System.Boolean


        Public Property Description As System.String


        Public Property DescriptionAlt As System.String


        Public Property PublicTransport As System.String


        Public Property CurrencyCode As System.String


        Public Property AllowPrintAtHomeBookings As System.Boolean


        Public Property AllowOnlineVoucherValidation As System.Boolean


        Public Overloads Property ScreenAttributes As ICollection(Of DrataLin.ServiceContracts.OData.ScreenAttribute)


        ''' <summary>
        ''' Unlike the two lists filled by the constructor, this and the translation collections
        ''' below start as Nothing.
        ''' </summary>
        Public Property ConceptAttributes As ICollection(Of Attribute)


        Public Property DisplaySofaSeats As System.Boolean


        Public Property TimeZoneId As System.String


        Public Property HOPK As System.String


        Public Property NameTranslations As ICollection(Of Translation)


        Public Property DescriptionTranslations As ICollection(Of Translation)


        Public Property ParkingInfoTranslations As ICollection(Of Translation)


        Public Property PublicTransportTranslations As ICollection(Of Translation)


        Public Property ServerName As System.String

    End Class
End Namespace
