' Defines the XML-serialized refund request and its result-code response; IsValid requires a
' cinema id, a transaction number and an explicit prior-day flag.
Imports System.Xml.Serialization
Imports DrataLin.DataTypes

Public Class RefundTransactionRequest
    Public Sub New()
    End Sub

    <XmlElement(Order:=1)>
    Public Property CinemaId As String

    <XmlElement(Order:=2)>
    Public Property TransactionNumber As String

    <XmlElement(Order:=3)>
    Public Property IsPriorDayRefund As Boolean?

    <XmlElement(Order:=4)>
    Public Property PaymentInfo As PaymentInfo

    Public Function IsValid() As Boolean
        ' PaymentInfo is not checked here, and a Nothing IsPriorDayRefund fails validation even
        ' though False passes.
        Return (
            Not {CinemaId, TransactionNumber}.Any(AddressOf String.IsNullOrEmpty) AndAlso
            IsPriorDayRefund.HasValue)
    End Function

End Class

Public Class RefundTransactionResponse

    Private _ResultCode As Integer

    Public Property ResultCode As Integer
        Get
            Return _ResultCode
        End Get
        Set(ByVal Value As Integer)
            _ResultCode = Value
        End Set
    End Property


    Public Sub New()
    End Sub

End Class
