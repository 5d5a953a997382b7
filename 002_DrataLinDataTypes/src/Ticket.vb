' XML-serializable ticket line carrying its type code, price in cents, barcode, seat data,
' descriptions, and package, loyalty and promotion references. A package ticket nests its
' component tickets in PackageTickets, which uses this same class recursively. Every member has an
' explicit Order, and that Order sets the element sequence XmlSerializer writes and expects to
' read.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class Ticket

    ''' <summary>
    ''' Empty-string defaults make an unset value serialize as an empty element, because
    ''' XmlSerializer leaves out null strings; LoyaltyRecognitionId has no default and is left out
    ''' when it is Nothing.
    ''' </summary>
    <XmlElement(Order:=0)> _
    Public Property Id As String = ""

    <XmlElement(Order:=1)> _
    Public Property TicketTypeCode As String = ""

    <XmlElement(Order:=2)> _
    Public Property TicketTypeHOPK As String = ""

    <XmlElement(Order:=3)> _
    Public Property PriceCents As Integer

    <XmlElement(Order:=4)> _
    Public Property Barcode As String = ""
    <XmlElement(Order:=5)> _
    Public Property SeatData As String = ""

    <XmlElement(Order:=6)> _
    Public Property Description As String = ""
    <XmlElement(Order:=7)> _
    Public Property AltDescription As String = ""

    <XmlArray(Order:=8)> _
    Public Property DescriptionTranslations As List(Of Translation)

    <XmlElement(Order:=9)> _
    Public Property IsTicketPackage As Boolean

    ''' <summary>
    ''' The list is created empty, so its wrapper element is written even when no discounts are
    ''' listed.
    ''' </summary>
    <XmlArray(Order:=10)> _
    Public Property DiscountsAvailable As New List(Of ItemDiscount)

    <XmlElement(Order:=11)> _
    Public Property PackageId As Nullable(Of Integer)

    ' The Id of the loyalty program that the consumer recognition is recorded against
    <XmlElement(Order:=12)> _
    Public Property LoyaltyRecognitionId As String

    ' The LoyaltyRecognitionSequence is the index of the consumer recognition
    ' in a a series at the transaction level. The level that the merge takes place.
    <XmlElement(Order:=13)> _
    Public Property LoyaltyRecognitionSequence As Integer

    <XmlArray(Order:=14)> _
    Public Property PackageTickets As Ticket()

    ''' <summary>
    ''' Nullable Long cents, wider than the Integer used by PriceCents.
    ''' </summary>
    <XmlElement(Order:=15)> _
    Public Property DiscountPriceCents As Nullable(Of Long)

    <XmlElement(Order:=16)> _
    Public Property PromotionTicketTypeId As Nullable(Of Integer)

    <XmlElement(Order:=17)> _
    Public Property PromotionInstanceGroupNumber As Nullable(Of Integer)

    <XmlElement(Order:=18)> _
    Public Property SeatNumber As String = ""

    <XmlElement(Order:=19)> _
    Public Property SeatRowId As String = ""

End Class
