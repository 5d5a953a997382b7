' Models a retrieved booking for XML serialization. Booking holds the customer, cinema and total
' details, and nests lists of BookingPayment, BookingTicket and BookingConcession rows, each with
' its own ordered elements. The classes hold data only, with no logic or shared state. Amounts are
' whole cents, and nullable fields mark values that may be absent.
Imports System.Xml.Serialization

''' <summary>
''' Unlike Address and Attachment, no XmlRoot is set here. When serialized as a root element, it
''' therefore takes the class name and, by default, no namespace.
''' </summary>
Public Class Booking

    <XmlElement(Order:=0)>
    Public Property BookingNumber As Integer

    <XmlElement(Order:=1)>
    Public Property BookingId As String

    <XmlElement(Order:=2)>
    Public Property CalrevelTransactionId As Integer

    <XmlElement(Order:=3)>
    Public Property BookingRef As String

    <XmlElement(Order:=4)>
    Public Property BookingDate As Date

    <XmlElement(Order:=5)>
    Public Property MemberId As String

    <XmlElement(Order:=6)>
    Public Property FirstName As String

    <XmlElement(Order:=7)>
    Public Property LastName As String

    <XmlElement(Order:=8)>
    Public Property Email As String

    <XmlElement(Order:=9)>
    Public Property Phone As String

    <XmlElement(Order:=10)>
    Public Property CinemaId As String

    <XmlElement(Order:=11)>
    Public Property CinemaName As String

    <XmlElement(Order:=12)>
    Public Property CinemaNameAlt As String

    <XmlElement(Order:=13)>
    Public Property ClientId As String

    ''' <summary>
    ''' Booking total in cents, so a total of 12.50 is held as 1250 with no fractional part.
    ''' </summary>
    <XmlElement(Order:=14)>
    Public Property TotalValueCents As Integer

    <XmlElement(Order:=15)>
    Public Property MaskedBookingCardNumber As String

    <XmlElement(Order:=16)>
    Public Property CancelledStatus As String

    <XmlElement(Order:=17)>
    Public Property IsPaid As Boolean

    ''' <summary>
    ''' Each list is written as a wrapper element, named after the property, that holds one child
    ''' per item; a list left as Nothing is not written.
    ''' </summary>
    <XmlArray(Order:=18)>
    Public Property Payments As List(Of BookingPayment)

    <XmlArray(Order:=19)>
    Public Property Tickets As List(Of BookingTicket)

    <XmlArray(Order:=20)>
    Public Property Concessions As List(Of BookingConcession)

    <XmlElement(Order:=21)>
    Public Property BookingNotes As String

    <XmlElement(Order:=22)>
    Public Property PickupName As String

    <XmlElement(Order:=23)>
    Public Property UserSessionId As String

End Class

Public Class BookingPayment
    <XmlElement(Order:=0)>
    Public Property BillingValueCents As Integer

    <XmlElement(Order:=1)>
    Public Property OrderPaymentAmount As Integer

    <XmlElement(Order:=2)>
    Public Property CardName As String

    <XmlElement(Order:=3)>
    Public Property MaskedCardNumber As String

    <XmlElement(Order:=4)>
    Public Property CardType As String

    <XmlElement(Order:=5)>
    Public Property TenderCategory As String

    <XmlElement(Order:=6)>
    Public Property BankReference As String

    <XmlElement(Order:=7)>
    Public Property CardExpiry As String

End Class

Public Class BookingTicket
    <XmlElement(Order:=0)>
    Public Property TicketTypeCode As String

    ''' <summary>
    ''' Nullable, so a ticket may have no sequence number, while SessionId and PriceInCents always
    ''' carry a value, 0 if never set.
    ''' </summary>
    <XmlElement(Order:=1)>
    Public Property TicketSequenceNumber As Integer?

    <XmlElement(Order:=2)>
    Public Property SessionId As Integer

    <XmlElement(Order:=3)>
    Public Property PriceInCents As Integer

    <XmlElement(Order:=4)>
    Public Property Description As String

    <XmlElement(Order:=5)>
    Public Property DescriptionAlt As String

    ''' <summary>
    ''' A Date is a value type, so an unset session time still serializes, as the minimum date
    ''' value.
    ''' </summary>
    <XmlElement(Order:=6)>
    Public Property SessionDateTime As Date

    <XmlElement(Order:=7)>
    Public Property MovieName As String

    <XmlElement(Order:=8)>
    Public Property MovieNameAlt As String

    <XmlElement(Order:=9)>
    Public Property CollectedStatus As String

    <XmlElement(Order:=10)>
    Public Property RefundedStatus As String

    <XmlElement(Order:=11)>
    Public Property SeatRowId As String

    <XmlElement(Order:=12)>
    Public Property SeatNumber As String

End Class

''' <summary>
''' Quantities and optional flags sit beside status strings; the nullable Integer and Boolean fields
''' separate a missing value from zero or False.
''' </summary>
Public Class BookingConcession
    <XmlElement(Order:=0)>
    Public Property ItemId As String

    <XmlElement(Order:=1)>
    Public Property ItemSequenceNumber As Integer?

    <XmlElement(Order:=2)>
    Public Property PriceInCents As Integer

    <XmlElement(Order:=3)>
    Public Property Description As String

    <XmlElement(Order:=4)>
    Public Property DescriptionAlt As String

    <XmlElement(Order:=5)>
    Public Property QuantityBooked As Integer

    ''' <summary>
    ''' QuantityRefunded may be Nothing when no refund figure is given, whereas QuantityBooked is
    ''' always a number.
    ''' </summary>
    <XmlElement(Order:=6)>
    Public Property QuantityRefunded As Integer?

    <XmlElement(Order:=7)>
    Public Property IsBookingFee As Boolean

    <XmlElement(Order:=8)>
    Public Property CollectedStatus As String

    <XmlElement(Order:=9)>
    Public Property RefundedStatus As String

    <XmlElement(Order:=10)>
    Public Property PurchaseType As String

    <XmlElement(Order:=11)>
    Public Property Recipient As String

    <XmlElement(Order:=12)>
    Public Property LineItemNumber As Integer?

    ''' <summary>
    ''' Three states: True, False, or Nothing for not stated.
    ''' </summary>
    <XmlElement(Order:=13)>
    Public Property IsElectronicDelivery As Boolean?

    <XmlElement(Order:=14)>
    Public Property ShippingMethodCode As String

    <XmlElement(Order:=15)>
    Public Property IsPickupOnly As Boolean?

End Class
