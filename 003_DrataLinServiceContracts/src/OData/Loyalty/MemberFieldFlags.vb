' Holds one nullable flag per member detail field, so an unset value (Nothing) stays distinct from
' an explicit True or False.
Namespace OData.Loyalty
    Public Class MemberFieldFlags
        Property FirstName As Nullable(Of Boolean)
        Property LastName As Nullable(Of Boolean)
        Property Phone As Nullable(Of Boolean)
        Property Address As Nullable(Of Boolean)
        Property Email As Nullable(Of Boolean)
        Property NationalId As Nullable(Of Boolean)
        Property ExternalId As Nullable(Of Boolean)
        Property Birthday As Nullable(Of Boolean)
    End Class
End Namespace
