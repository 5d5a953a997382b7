Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class TicketType

    <XmlElement(Order:=0)> _
    Public Property TicketTypeCode As String = ""

    <XmlElement(Order:=1)> _
    Public Property Qty As Integer

    ''' <summary>
    ''' The -1 default keeps an unset price apart from a real price of 0.
    ''' </summary>
    <XmlElement(Order:=2)> _
    Public Property PriceInCents As Integer = -1 '(to be used in BookingResponse, and CompleteBookingRequest)

    <XmlElement(Order:=3)> _
    Public Property OptionalBarcode As String = ""

    <XmlElement(Order:=4)> _
    Public Property OptionalBarcodePin As String = ""

    ''' <summary>
    ''' Not nullable, so it is always serialized, and an unset value goes out as 0.
    ''' </summary>
    <XmlElement(Order:=5)> _
    Public Property OptionalAreaCatSequence As Integer

    ''' <summary>
    ''' With no default this stays Nothing, and XmlSerializer then leaves the element out.
    ''' </summary>
    <XmlElement(Order:=6)> _
    Public Property OptionalTicketTypeProvider As String


    ' -1 for no override, 0 is no booking fee, > 0  is the cent value.
    <XmlElement(Order:=7)> _
    Public Property BookingFeeOverride As Nullable(Of Integer)

    <XmlElement(Order:=8)> _
    Public Property ThirdPartyMemberScheme As ThirdPartyMemberScheme

    ' The Id of the loyalty program that the consumer recognition is recorded against
    <XmlElement(Order:=9)> _
    Public Property LoyaltyRecognitionId As String

    ' The LoyaltyRecognitionSequence is the index of the consumer recognition
    ' in a a series at the transaction level. The level that the merge takes place.
    <XmlElement(Order:=10)> _
    Public Property LoyaltyRecognitionSequence As Integer

    <XmlElement(Order:=11)> _
    Public Property PromotionTicketTypeId As Nullable(Of Integer)

    <XmlElement(Order:=12)> _
    Public Property PromotionInstanceGroupNumber As Nullable(Of Integer)

    <XmlElement(Order:=13)> _
    Public Property OptionalAreaCategoryCode As String

    ''' <summary>
    ''' Long here, while PriceInCents is Integer, so check the range before copying between
    ''' them.
    ''' </summary>
    <XmlElement(Order:=14)> _
    Public Property PriceCardPriceInCents As Nullable(Of Long)


    ''' <summary>
    ''' True only when both promotion fields are set. Either one alone gives False.
    ''' </summary>
    Public ReadOnly Property IsSeasonPassTicketType As Boolean
        Get
            Return Me.PromotionTicketTypeId IsNot Nothing AndAlso Me.PromotionInstanceGroupNumber IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' True only when a scheme is attached and its MemberCard has non-whitespace text. A date
    ''' of birth alone does not count.
    ''' </summary>
    Public ReadOnly Property IsThirdPartyMemberTicket As Boolean
        Get
            Return Me.ThirdPartyMemberScheme IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(Me.ThirdPartyMemberScheme.MemberCard)
        End Get
    End Property

End Class
