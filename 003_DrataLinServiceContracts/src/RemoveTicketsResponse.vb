Option Strict On
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' Provides a response from a RemoveTicketsRequest.
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class RemoveTicketsResponse
	Inherits Response
	Implements IExtendedResultCode

	Private _extendedResultCode As Integer

	''' <summary>
	''' Order object. (Optional)
	''' </summary>
	Public Property Order() As DrataLin.DataTypes.Order

	''' <summary>
	''' Gets or sets the result string extended information.
	''' </summary>
	Public Property ExtendedResultCode() As Integer Implements IExtendedResultCode.ExtendedResultCode
		Get
			Return _extendedResultCode
		End Get
		Set(ByVal value As Integer)

			' Also overwrites the inherited Result; defined ResultCode values map to
			' themselves, others to UnexpectedError. The raw number is still stored below, so
			' the two can differ.
			If System.Enum.IsDefined(GetType(ResultCode), value) Then
				Result = CType(value, ResultCode)
			Else
				Result = ResultCode.UnexpectedError
			End If

			_extendedResultCode = value
		End Set
	End Property
End Class
