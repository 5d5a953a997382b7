Option Strict On
Option Explicit On

Imports DrataLin.DataTypes

''' <summary>
''' Carries a request to handleGetCardWallet request.
''' </summary>
Public Class GetCardWalletRequest
	Inherits ClientRequest

	''' <summary>
	''' The user session id can be used to lookup the current users/members order.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property UserSessionId As String

	''' <summary>
	''' Checks if this request is valid, based on what has been provided
	''' </summary>
	''' <value>
	''' <c>true</c> if UserSessionId is set and not empty;
	''' otherwise, <c>false</c>.
	''' </value>
	Public ReadOnly Property IsValid() As Boolean
		Get
			' Only Nothing or an empty string fails; a whitespace-only id passes. This is the
			' only check, so a valid request says nothing about whether the session exists.
			If (String.IsNullOrEmpty(UserSessionId)) Then Return False
			Return True
		End Get
	End Property

End Class

''' <summary>
'''Provides a response from a handleGetCardWallet method.
''' </summary>
Public Class GetCardWalletResponse

	''' <summary>
	''' Gets or sets the result code of the operation.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property ResultCode As Integer

	''' <summary>
	''' Gets or set the list of Cards for the member.
	''' </summary>
	<System.Xml.Serialization.XmlArray(Order:=1)> _
	Public Property Cards As List(Of WalletCard)

End Class
