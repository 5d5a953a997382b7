''' <summary>
''' Declares plain booking request and response shapes. Booking searches filter by member and an
''' earliest session date, and single-booking lookups key on a transaction number plus a cinema id.
''' Refunds reuse that key by inheriting it.
''' </summary>
Public Class MarkBookingAsCollectedRequest
End Class

Public Class CancelBookingRequest
End Class

Public Class CancelBookingResponse
    Inherits Response
End Class

Public Class GetBookingsRequest
    Public Property MemberId As String
    ' The earliest session date, as yyyyMMdd.
    Public Property SessionDate As String
    Public Property AllBookingsFromSessionDate As Boolean
End Class

Public Class GetBookingsResponse
    Public Property SingleBookingMatch As DataTypes.Booking
    Public Property BookingSearchResults As List(Of DataTypes.Booking)
End Class

Public Class GetSingleBookingRequest
    Public Property CalrevelTransNumber As String
    Public Property CinemaId As String
End Class

Public Class GetSingleBookingResponse
    Public Property ResultCode As Integer
    Public Property Booking As DataTypes.Booking
End Class

''' <summary>
''' Adds no members, so a refund is asked for with exactly the transaction number and cinema id of a
''' single-booking lookup.
''' </summary>
Public Class RefundBookingRequest
    Inherits GetSingleBookingRequest
End Class

Public Class RefundBookingResponse
    Inherits Response
End Class
