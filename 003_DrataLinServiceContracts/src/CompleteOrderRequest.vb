' Defines the request that completes the order of a user session. It carries one payment or a
' collection of payments, whether to perform payment, customer contact details, print stream and
' voucher print options, member lookup, booking mode and language choice. The Order values, not
' the position in the source, fix the XML element sequence, so fields declared after the methods
' still serialize as 14 to 21. ILanguageRequest is answered from UseAlternateLanguage and
' CustomerLanguageTag.
Imports DrataLin.DataTypes
Imports System.Xml.Serialization

<XmlRoot("CompleteOrderRequest", Namespace:="http://calrevel.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
Public Class CompleteOrderRequest
    Inherits ClientRequest
    Implements ILanguageRequest

    <XmlElement(Order:=0)>
    Public Property UserSessionId As String

    <XmlElement(Order:=1)>
    Public Property PaymentInfo As PaymentInfo

    <XmlArray(Order:=2)>
    Public Property PaymentInfoCollection As PaymentInfo()

    <XmlElement(Order:=3)>
    Public Property PerformPayment As Boolean

    'this value can be null/blank depending on ValidateEmailAddress setting in Advanced Scheduling
    <XmlElement(Order:=4)>
    Public Property CustomerEmail As String = ""

    ''' <summary>
    ''' Contact fields start as "", but PrintTemplateName, OptionalMemberId and CustomerZipCode stay
    ''' Nothing until they are set.
    ''' </summary>
    <XmlElement(Order:=5)>
    Public Property CustomerPhone As String = ""

    <XmlElement(Order:=6)>
    Public Property CustomerName As String = ""

    <XmlElement(Order:=7)>
    Public Property GeneratePrintStream As Boolean

    <XmlElement(Order:=8)>
    Public Property ReturnPrintStream As Boolean

    <XmlElement(Order:=9)>
    Public Property UnpaidBooking As Boolean

    <XmlElement(Order:=10)>
    Public Property PrintTemplateName As String

    'member id from calrevel.common
    <XmlElement(Order:=11)>
    Public Property OptionalMemberId As String

    <XmlElement(Order:=12)>
    Public Property OptionalReturnMemberBalances As Boolean

    <XmlElement(Order:=13)>
    Public Property CustomerZipCode As String

    ''' <summary>
    ''' This is the negation of UseAlternateLanguage, which defaults to False, so a request is
    ''' primary-language unless it asks otherwise. Setting it to True returns False.
    ''' </summary>
    Public Function IsPrimaryLang() As Boolean Implements ILanguageRequest.IsPrimaryLang
        Return Not UseAlternateLanguage
    End Function

    ''' <summary>
    ''' Returns the tag unchanged, which is Nothing when the client sent none.
    ''' </summary>
    Public Function GetCustomerLanguageTag() As String Implements ILanguageRequest.GetCustomerLanguageTag
        Return CustomerLanguageTag
    End Function

    <XmlElement(Order:=14)>
    Public Property BookingMode As Int32?

    <XmlElement(Order:=15)>
    Public Property PrintStreamType As Int32?

    <XmlElement(Order:=16)>
    Public Property GenerateConcessionVoucherPrintStream As Boolean

    <XmlElement(Order:=17)>
    Public Property PassTypesRequestedForOrder As IncludedAttachments

    <XmlElement(Order:=18)>
    Public Property UseAlternateLanguage As Boolean

    <XmlElement(Order:=19)>
    Public Property BookingNotes As String

    <XmlElement(Order:=20)>
    Public Property PickupName As String

    <XmlElement(Order:=21)>
    Public Property CustomerLanguageTag As String

End Class
