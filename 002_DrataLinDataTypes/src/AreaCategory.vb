Public Class AreaCategory
    Public Property AreaCategoryCode As String
    ''' <summary>
    ''' The counts are stored separately. Nothing here keeps allocated plus not allocated equal
    ''' to SeatsToAllocate.
    ''' </summary>
    Public Property SeatsToAllocate As Int32
    Public Property SeatsAllocatedCount As Int32

    Public Property SeatsNotAllocatedCount As Int32

    ' What areacategory code has an open list of selected seats?
    Public Property SelectedSeats As List(Of SeatPosition)

End Class
