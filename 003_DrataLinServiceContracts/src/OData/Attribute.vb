' Plain data class describing an attribute with text fields, two flags, a display priority and
' three collections. It has no constructor or logic, so every collection stays Nothing until a
' caller assigns one.
Imports DrataLin.DataTypes

Namespace OData
    Public Class Attribute


        Public Property ID As System.String


        Public Property Description As System.String


        Public Property ShortName As System.String


        Public Property AltDescription As System.String


        Public Property AltShortName As System.String


        Public Property Message As System.String


        Public Property MessageAlt As System.String


        Public Property SalesChannels As System.String


        Public Property IsUsedForConcepts As System.Boolean


        Public Property IsUsedForSessionAdvertising As System.Boolean


        Public Property DisplayPriority As System.Int32


        ''' <summary>
        ''' Not initialized here, so callers must check for Nothing before iterating this or the two
        ''' collections below.
        ''' </summary>
        Public Property DescriptionTranslations As ICollection(Of Translation)


        Public Property MessageTranslations As ICollection(Of Translation)


        Public Property SessionAttributeCinemaIDs As ICollection(Of String)

    End Class
End Namespace
