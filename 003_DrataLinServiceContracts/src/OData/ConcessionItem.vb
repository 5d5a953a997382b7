' Plain data class for a sellable item that can nest alternate items and package child items, each
' carrying its own descriptions and translations. There is no constructor, so all three
' collections are Nothing until assigned.
Imports DrataLin.DataTypes

Namespace OData
    Public Class ConcessionItem


        Public Property Id As System.String


        Public Property HeadOfficeItemCode As System.String


        Public Property Description As System.String


        Public Property DescriptionAlt As System.String


        Public Property ExtendedDescription As System.String


        Public Property ExtendedDescriptionAlt As System.String


        ''' <summary>
        ''' Whole-number price, so any fractional amount must be dealt with before assignment
        ''' because this type cannot store one.
        ''' </summary>
        Public Property PriceInCents As System.Int32


        Public Property RequiresPickup As System.Boolean


        Public Property CanGetBarcode As System.Boolean


        Public Property ShippingMethod As System.String


        Public Property RestrictToLoyalty As System.Boolean


        Public Property LoyaltyDiscountCode As System.String


        Public Property RecognitionMaxQuantity As System.Int32


        Public Property RecognitionPointsCost As System.Decimal


        Public Property IsRecognitionOnly As System.Boolean


        Public Property RecognitionId As System.Int32


        Public Property RecognitionSequenceNumber As System.Int32


        ''' <summary>
        ''' Nothing means no expiry date is set.
        ''' </summary>
        Public Property RecognitionExpiryDate As System.Nullable(Of Date)


        Public Property RedeemableType As System.Int32


        Public Property DescriptionTranslations As ICollection(Of Translation)


        Public Property AlternateItems As ICollection(Of ConcessionItemAlternate)


        ''' <summary>
        ''' Child items can hold their own AlternateItems, so walking a package means visiting both
        ''' levels.
        ''' </summary>
        Public Property PackageChildItems As ICollection(Of ConcessionPackageChildItem)


    End Class
End Namespace
