Namespace OData
Public Class SiteGroup
    Public Property ID() As String
    Public Property Name As String
    Public Property AreaCode As String
    Public Property ClientId As String
    Public Property IsOnlyAvailableToClient As Boolean
    Public Property Cinemas As ICollection(Of Cinema)
End Class


Public Class SiteGroupCinemaLink
    Public Property ID() As String
        Get
            ' The key joins both ids with a hyphen. For example, cinema 5 in group A gives 5-A.
            ' Any value assigned to ID is discarded.
            Return Me.CinemaId & "-" & Me.SiteGroupId
        End Get
        Set(value As String)
            'ignore, this auto-generated property is used by the Telerik OData client, but else serves no purpose.
        End Set
    End Property

    Public Property SiteGroupId As String
    Public Property CinemaId As String

End Class

End Namespace
