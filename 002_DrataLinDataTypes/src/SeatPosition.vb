''' <summary>
''' Locates one seat by area number, row index and column index.
''' </summary>
Public Class SeatPosition
    Public Property AreaNumber As Integer
    Public Property RowIndex As Integer
    Public Property ColumnIndex As Integer

End Class
