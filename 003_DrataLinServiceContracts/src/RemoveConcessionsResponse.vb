Option Strict On
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' Provides a response from a RemoveConcessionsRequest.
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class RemoveConcessionsResponse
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

			' Assigning this also overwrites the inherited Result: a defined ResultCode value
			' maps to itself, anything else to UnexpectedError. Assigning Result afterwards
			' does not update this number.
			If System.Enum.IsDefined(GetType(ResultCode), value) Then
				Result = CType(value, ResultCode)
			Else
				Result = ResultCode.UnexpectedError
			End If

			_extendedResultCode = value
		End Set
	End Property
End Class
