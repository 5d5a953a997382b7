''' <summary>
''' Seat position flattened into one object with its area category code.
''' </summary>
Public Class SelectedSeat
    Public Property AreaCategoryCode As String
    Public Property AreaNumber As Integer
    Public Property RowIndex As Integer
    Public Property ColumnIndex As Integer

End Class
