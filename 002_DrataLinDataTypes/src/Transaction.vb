' Transaction record holding number, timestamp, total and remaining amounts in cents, sales
' channel, workstation, and arrays of payments, tickets and concessions, plus booking comments and
' a pickup name.
Imports System.Xml.Serialization

' NOT TO BE CONFUSED WITH BASIC TRANSACTION! - which just has code, text and date.
Public Class Transaction

    ''' <summary>
    ''' Element orders run from 1 to 11 across all members and set the XML element sequence.
    ''' </summary>
    <XmlElement(Order:=1)> _
    Public Property Number As Integer

    <XmlElement(Order:=2)> _
    Public Property DateTime As DateTime

    <XmlElement(Order:=3)> _
    Public Property AmountInCents As Integer

    <XmlElement(Order:=4)> _
    Public Property RemainingAmountInCents As Integer

    <XmlElement(Order:=5)> _
    Public Property SalesChannel As String

    <XmlElement(Order:=6)> _
    Public Property Workstation As String

    ''' <summary>
    ''' When these arrays are left as Nothing, their elements are left out of the output.
    ''' </summary>
    <XmlArray(Order:=7)> _
    Public Property Payments As TransactionPayment()

    <XmlArray(Order:=8)> _
    Public Property Tickets As TransactionTicket()

    <XmlArray(Order:=9)> _
    Public Property Concessions As TransactionConcession()

    <XmlElement(Order:=10)> _
    Public Property BookingComments As String

    <XmlElement(Order:=11)> _
    Public Property PickupName As String


End Class
