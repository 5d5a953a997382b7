Option Strict On
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' Provides a response from a CompleteOrder operation.
''' </summary>
<System.Xml.Serialization.XmlRoot(Namespace:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class CompleteOrderResponse

	''' <summary>
	''' This class does not inherit Response; the ExtendedResultCode setter writes _Result, the
	''' backing field of the Result auto-property, directly.
	''' </summary>
	Private _extendedResultCode As Integer

	''' <summary>
	''' Gets or sets the Result Code for the operation.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property Result() As ResultCode

	''' <summary>
	''' Gets or sets the Cinema ID.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=1)> _
	Public Property CinemaID() As String = ""

	''' <summary>
	''' Gets or sets the Calrevel Booking Number.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=2)> _
	Public Property CalrevelBookingNumber() As String = ""

	''' <summary>
	''' Gets or sets the Calrevel Booking Id.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=3)> _
	Public Property CalrevelBookingId() As String = ""

	''' <summary>
	''' Gets or sets the Calrevel Transaction Number.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=4)> _
	Public Property CalrevelTransNumber() As String = ""

	''' <summary>
	''' Gets or sets the order History ID.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=5)> _
	Public Property HistoryID() As String = ""

	''' <summary>
	''' Gets or sets the Print Stream text.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=6)> _
	Public Property PrintStream() As String = ""

	''' <summary>
	''' Gets or sets the Print Stream
	''' </summary>
	<System.Xml.Serialization.XmlArray(Order:=7)> _
	Public Property PrintStreamCollection() As DrataLin.DataTypes.PrintStream()

	''' <summary>
	''' Gets or sets the PaymentInfo
	''' </summary>
	<System.Xml.Serialization.XmlArray(Order:=8)> _
	Public Property PaymentInfoCollection() As DrataLin.DataTypes.PaymentInfo()

	''' <summary>
	''' Gets or sets the Balance from a member account.
	''' </summary>
	<System.Xml.Serialization.XmlArray(Order:=9)> _
	Public Property BalanceList() As DrataLin.DataTypes.MemberBalance()


	''' <summary>
	''' Gets or sets the result string extended information.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=10)> _
	Public Property ExtendedResultCode() As Integer
		Get
			' Not derived from Result; assigning Result directly leaves this value unchanged,
			' so the two can disagree.
			Return _extendedResultCode
		End Get
		Set(ByVal value As Integer)

			' The serializer reads ExtendedResultCode (Order 10) after Result (Order 0), so
			' when both elements are present the deserialized Result is the mapped code, not
			' the one sent. Without this element Result is kept as sent.
			If System.Enum.IsDefined(GetType(ResultCode), value) Then
				_Result = CType(value, ResultCode)
			Else
				_Result = ResultCode.UnexpectedError
			End If

			' Stored unchanged even when undefined, so the original number is not lost behind
			' UnexpectedError.
			_extendedResultCode = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Pass shis Concession Code pass
	''' </summary>
	<System.Xml.Serialization.XmlArray(Order:=11)> _
	Public Property PassCollection() As DrataLin.DataTypes.Attachment()

	''' <summary>
	''' Gets or sets the uncaught application specific Error Description.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=12)> _
	Public Property ErrorDescription As String

End Class
