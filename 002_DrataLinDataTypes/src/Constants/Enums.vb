Namespace Constants

    ''' <summary>
    ''' These are plain integer constants rather than an Enum. The numbers are fixed codes, so
    ''' existing values must not be renumbered.
    ''' </summary>
    Public Class BookingMode
        ''' <summary>
        ''' Paid booking.
        ''' </summary>
        ''' <remarks>
        ''' Prices items and requires payment</remarks>
        Public Const PaidBooking = 0

        ''' <summary>
        ''' Unpaid booking.
        ''' </summary>
        ''' <remarks>
        ''' Prices items and does not require payment.</remarks>
        Public Const UnpaidBooking = 1

        ''' <summary>
        ''' Zero value.
        ''' </summary>
        ''' <remarks>
        ''' Does not price the items and does not take payment.
        ''' This is used for VIP types bookings (normally manager bookings)</remarks>
        Public Const ZeroValue = 2

        ''' <summary>
        ''' Confirmed unpaid booking.
        ''' </summary>
        ''' <remarks>
        ''' Prices items, does not collect payment, and confirms the booking immediately instead of placeing it on provisional status.</remarks>
        Public Const ConfirmedUnpaidBooking = 3
    End Class

    ''' <summary>
    ''' This numbering differs from PrintDocumentType: BookingVoucher is 0 here but 1 there, and
    ''' TicketVoucher is 1 here but 3 there. Do not pass one set of constants where the other is
    ''' expected.
    ''' </summary>
    Public Class PrintStreamType
        Public Const BookingVoucher = 0
        Public Const TicketVoucher = 1
    End Class

    ''' <summary>
    ''' 0 selects All rather than a single document.
    ''' </summary>
    Public Class PrintDocumentType
        Public Const All = 0
        Public Const BookingVoucher = 1
        Public Const Receipt = 2
        Public Const TicketVoucher = 3
        Public Const ItemVoucher = 4
    End Class

    ''' <summary>
    ''' 0 selects All rather than one format.
    ''' </summary>
    Public Class SeatDataFormats
        Public Const All = 0
        Public Const PipeDelimetered = 1
        Public Const Structured = 2
    End Class

End Namespace
