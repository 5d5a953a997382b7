''' <summary>
''' Five named kinds of confirmation detail, from whole booking to payment lines.
''' </summary>
Public Enum ConfirmationDetailsType
    Booking
    Tickets
    Seats
    Inventory
    PaymentLines
End Enum
