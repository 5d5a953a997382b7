' Groups three flag sets: required, editable and displayed member fields.
Namespace OData.Loyalty
    Public Class MemberFieldSettings
        Property RequiredFields As MemberFieldFlags
        Property EditFields As MemberFieldFlags
        Property DisplayFields As MemberFieldFlags
    End Class
End Namespace
