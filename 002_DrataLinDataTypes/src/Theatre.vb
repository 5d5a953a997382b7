Public Class Theatre
    ''' <summary>
    ''' Both lists start empty, so areas and categories can be added to a new theatre without a
    ''' null check.
    ''' </summary>
    Public Property Areas As New List(Of Area)
    Public Property AreaCategories As New List(Of AreaCategory)
    ' The far most right boundary of the screen.
    Public Property BoundaryRight As Nullable(Of Decimal)
    ' The far most left boundary of the screen.
    Public Property BoundaryLeft As Nullable(Of Decimal)
    ' The top most boundary of the screen.
    Public Property BoundaryTop As Nullable(Of Decimal)
    ' The far most left start of the screen.
    Public Property ScreenStart As Nullable(Of Decimal)
    ' The width of the screen.
    Public Property ScreenWidth As Nullable(Of Decimal)

End Class
