' Carries card details, amounts in cents and the payment outcome for XML exchange, with each
' element given an explicit order from 0 to 25. The constructor sets most strings to empty so they
' serialize as empty elements, and gives two of them non-empty defaults. The five strings from
' WalletAccessToken onward are not set there and stay Nothing.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class PaymentInfo
	Public Sub New()
		CardNumber = ""
		CardType = ""
		CardExpiryMonth = ""
		CardExpiryYear = ""
		CardValidFromMonth = ""
		CardValidFromYear = ""
		CardIssueNumber = ""
		' The default payment system id is a dash, not an empty string, so an instance that is
		' never set still sends a non-empty value.
		PaymentSystemId = "-"
		CardCVC = ""
		' The tender category defaults to CREDIT, and callers paying another way must overwrite
		' it.
		PaymentTenderCategory = "CREDIT"
		PaymentErrorCode = ""
		PaymentErrorDescription = ""
		PaymentStatus = ""
		BankReference = ""
		CardHash = ""
	End Sub

	<XmlElement(Order:=0)> _
	Public Property CardNumber() As String

	<XmlElement(Order:=1)> _
	Public Property CardType() As String

	<XmlElement(Order:=2)> _
	Public Property CardExpiryMonth() As String

	<XmlElement(Order:=3)> _
	Public Property CardExpiryYear() As String

	<XmlElement(Order:=4)> _
	Public Property CardValidFromMonth() As String

	<XmlElement(Order:=5)> _
	Public Property CardValidFromYear() As String

	<XmlElement(Order:=6)> _
	Public Property CardIssueNumber() As String

	''' <summary>
	''' The value is in integer cents. No logic here checks it against BillingValueCents or
	''' CardBalance.
	''' </summary>
	<XmlElement(Order:=7)> _
	Public Property PaymentValueCents() As Integer

	<XmlElement(Order:=8)> _
	Public Property PaymentSystemId() As String

	<XmlElement(Order:=9)> _
	Public Property CardCVC() As String

	<XmlElement(Order:=10)> _
	Public Property PaymentTenderCategory() As String

	<XmlElement(Order:=11)> _
	Public Property BillFullOutstandingAmount() As Boolean

	<XmlElement(Order:=12)> _
	Public Property UseAsBookingRef() As Boolean

	<XmlElement(Order:=13)> _
	Public Property PaymentErrorCode() As String

	<XmlElement(Order:=14)> _
	Public Property PaymentErrorDescription() As String

	<XmlElement(Order:=15)> _
	Public Property PaymentStatus() As String

	<XmlElement(Order:=16)> _
	Public Property BillingValueCents() As Integer

	<XmlElement(Order:=17)> _
	Public Property CardBalance() As Integer

	<XmlElement(Order:=18)> _
	Public Property BankReference() As String

	<XmlElement(Order:=19)> _
	Public Property CardHash() As String

	<XmlElement(Order:=20)> _
	Public Property WalletAccessToken() As String

	<XmlElement(Order:=21)> _
	Public Property SaveCardToWallet() As Boolean

	<XmlElement(Order:=22)> _
	Public Property BankTransactionNumber() As String

	<XmlElement(Order:=23)> _
	Public Property CustomerTaxName() As String

	<XmlElement(Order:=24)> _
	Public Property CustomerTaxNumber() As String

	<XmlElement(Order:=25)> _
	Public Property MemberId() As String

End Class
