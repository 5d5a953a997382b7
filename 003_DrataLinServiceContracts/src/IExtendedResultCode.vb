''' <summary>
''' Marks a type that exposes a read-write integer extended result code.
''' </summary>
Public Interface IExtendedResultCode
    Property ExtendedResultCode As Integer
End Interface
