' Preference option that records the ID of its preference type.
Namespace OData.Loyalty.Preferences
    Public Class Preference
        Inherits LoyaltyKeyValuePair

        Property PreferenceTypeId As String

    End Class
End Namespace
