' Plain data class pairing a description string with a value string.
Namespace OData
    Public Class DeliveryWindow

        Public Property Description As System.String

        Public Property Value As System.String

    End Class
End Namespace
