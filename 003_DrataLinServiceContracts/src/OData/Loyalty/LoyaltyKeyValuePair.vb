' Abstract base giving loyalty lookup types an ID, name and alternate name.
Namespace OData.Loyalty
    Public MustInherit Class LoyaltyKeyValuePair
        Public Property ID As String  ' Int32
        Public Property Name As String
        Public Property NameAlt As String
    End Class
End Namespace
