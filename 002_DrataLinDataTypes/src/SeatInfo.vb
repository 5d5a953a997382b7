''' <summary>
''' Identifies a seat by row id and seat number, both kept as strings.
''' </summary>
Public Class SeatInfo
	Public Property SeatRowId() As String
	Public Property SeatNumber() As String

End Class
