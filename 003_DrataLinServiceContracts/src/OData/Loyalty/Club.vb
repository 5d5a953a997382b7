Imports DrataLin.DataTypes

Namespace OData.Loyalty
    ''' <summary>
    ''' What is displayed in HO MBS as the LoyaltyProgram...
    ''' </summary>
    ''' <remarks></remarks>
    Public Class Club
        Inherits LoyaltyKeyValuePair

        Public Property PrimaryLanguageTag As String

        ''' <summary>
        ''' These translations sit beside the inherited Name and NameAlt, and nothing here keeps
        ''' them in step.
        ''' </summary>
        Public Property NameTranslations As ICollection(Of Translation)
    End Class
End Namespace
