' Education level option using the shared loyalty ID and name fields.
Namespace OData.Loyalty.Preferences
    Public Class EducationLevel
        Inherits LoyaltyKeyValuePair
    End Class
End Namespace
