' Defines the XML-serialized request and response for a transaction search. The request is usable
' with either a set of card search data or a transaction number, and IsValid accepts it when
' either set is complete. The card data is a cinema, the first six and last four card digits, and
' a yyyyMMdd date range. Dates are kept as strings for serialization and parsed on read by the two
' Parsed properties, which IsValid relies on.
Imports System.Globalization
Imports System.Xml.Serialization
Imports DrataLin.DataTypes

Public Class FindTransactionRequest

    Private Const DateFormat As String = "yyyyMMdd"

    <XmlElement(Order:=1)>
    Public Property CinemaId As String

    <XmlElement(Order:=2)>
    Public Property FirstSixDigits As String

    <XmlElement(Order:=3)>
    Public Property LastFourDigits As String

    <XmlElement(Order:=4)>
    Public Property StartDate As String

    <XmlElement(Order:=5)>
    Public Property EndDate As String

    <XmlElement(Order:=6)>
    Public Property TransactionNumber As String

    <XmlElement(Order:=7)>
    Public Property GetVoucherStatus As Boolean = False


    Public ReadOnly Property StartDateParsed As Date?
        Get
            Dim dt As Date
            ' Parsing is exact and culture-invariant, so only eight-digit year, month and day text
            ' yields a date; any other shape, empty text or Nothing gives Nothing instead of
            ' throwing.
            If Date.TryParseExact(StartDate, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return dt
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property EndDateParsed As Date?
        Get
            Dim dt As Date
            If Date.TryParseExact(EndDate, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, dt) Then Return dt
            Return Nothing
        End Get
    End Property


    Public Function IsValid() As Boolean
        ' True only when all five card fields are present, both dates parse, and the digit fields
        ' have exactly 6 and 4 characters; the null checks come first, so the Length calls never
        ' see Nothing.
        Dim hasCardData As Boolean =
                Not (
                    {CinemaId, FirstSixDigits, LastFourDigits, StartDate, EndDate}.Any(AddressOf String.IsNullOrEmpty) OrElse
                    Not StartDateParsed.HasValue OrElse
                    Not EndDateParsed.HasValue OrElse
                    FirstSixDigits.Length <> 6 OrElse
                    LastFourDigits.Length <> 4)

        ' A transaction number alone is enough, but a whitespace-only number counts as absent
        ' here.
        If Not hasCardData AndAlso String.IsNullOrWhiteSpace(TransactionNumber) Then Return False

        Return True
    End Function

End Class


Public Class FindTransactionResponse
    Public Sub New()
    End Sub

    <XmlElement(Order:=1)>
    Public ResultCode As Integer

    <XmlArray(Order:=2)>
    Public Transactions() As Transaction

End Class
