' Plain data class for an alternate item, repeating the description and price fields of
' ConcessionItem without its recognition, pickup or nested collection fields;
' DescriptionTranslations stays Nothing until assigned.
Imports DrataLin.DataTypes

Namespace OData
    Public Class ConcessionItemAlternate


        Public Property Id As System.String


        Public Property HeadOfficeItemCode As System.String


        Public Property Description As System.String


        Public Property DescriptionAlt As System.String


        Public Property ExtendedDescription As System.String


        Public Property ExtendedDescriptionAlt As System.String


        Public Property PriceInCents As System.Int32


        Public Property DescriptionTranslations As ICollection(Of Translation)


    End Class
End Namespace
