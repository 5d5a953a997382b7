' Genre preference option using the shared loyalty ID and name fields.
Namespace OData.Loyalty.Preferences
    Public Class Genre
        Inherits LoyaltyKeyValuePair
    End Class
End Namespace
