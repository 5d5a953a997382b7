''' <summary>
''' Selects which printable documents to produce; members count from zero, so All is the default.
''' </summary>
Public Enum PrintDocumentType
    All
    BookingVoucher
    Receipt
End Enum
