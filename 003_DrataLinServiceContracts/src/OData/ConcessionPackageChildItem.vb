' Plain data class for one item inside a package, with a quantity, a package key, description
' fields and nested alternates. It has no price field, and both collections start as Nothing.
Imports DrataLin.DataTypes

Namespace OData
    Public Class ConcessionPackageChildItem


        Public Property Id As System.String


        Public Property Quantity As System.Int32


        Public Property PackageKey As System.String


        Public Property HeadOfficeItemCode As System.String


        Public Property Description As System.String


        Public Property DescriptionAlt As System.String


        Public Property ExtendedDescription As System.String


        Public Property ExtendedDescriptionAlt As System.String


        Public Property DescriptionTranslations As ICollection(Of Translation)


        Public Property AlternateItems As ICollection(Of ConcessionItemAlternate)


    End Class
End Namespace
