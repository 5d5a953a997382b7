''' <summary>
''' Named physical row of a theatre, holding its seats as a list.
''' </summary>
Public Class Row
    Public Property PhysicalName() As String
    Public Property Seats() As List(Of Seat)

End Class
