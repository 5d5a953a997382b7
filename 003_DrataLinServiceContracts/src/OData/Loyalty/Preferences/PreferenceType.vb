' Preference type holding its options and a nullable cap on how many may be selected.
Imports System.Collections.Generic

Namespace OData.Loyalty.Preferences
    Public Class PreferenceType
        Inherits LoyaltyKeyValuePair

        Property MaxSelection As Integer?
        Property Preferences As ICollection(Of Preference)

    End Class
End Namespace
