' Cinema entry using the shared loyalty ID and name fields.
Namespace OData.Loyalty
    Public Class LoyaltyCinema
        Inherits LoyaltyKeyValuePair
    End Class
End Namespace
