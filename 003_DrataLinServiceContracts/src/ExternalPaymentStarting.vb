Option Strict On
Option Explicit On

<System.Xml.Serialization.XmlRoot(Namespace:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class ExternalPaymentStartingRequest
	Inherits ClientRequest

	''' <summary>
	''' The user session id can be used to lookup the current users/members order.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public UserSessionId As String


End Class


''' <summary>
''' Provides a response from a handleExternalPaymentStart method.
''' </summary>
Public Class ExternalPaymentStartingResponse
	Inherits Response

	Private _extendedResultCode As Integer
	''' <summary>
	''' Written by both the Result setter and the ExtendedResultCode setter, so whichever is
	''' assigned last decides the code.
	''' </summary>
	Private _Result As ResultCode

	''' <summary>
	''' Gets or sets the Result Code for the operation.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Overrides Property Result() As ResultCode
		Get
			Return _Result
		End Get
		Set(ByVal value As ResultCode)
			_Result = value
		End Set
	End Property

	''' <summary>
	''' Gets or sets the result string extended information.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=1)> _
	Public Property ExtendedResultCode() As Integer
		Get
			Return _extendedResultCode
		End Get
		Set(ByVal value As Integer)

			' ExtendedResultCode (Order 1) is read after Result (Order 0) during
			' deserialization, so when both elements are present the Result element is
			' replaced by the mapped code.
			If System.Enum.IsDefined(GetType(ResultCode), value) Then
				_Result = CType(value, ResultCode)
			Else
				_Result = ResultCode.UnexpectedError
			End If

			_extendedResultCode = value
		End Set
	End Property

End Class
