Option Strict On
Option Explicit On

''' <summary>
''' Carries a request to handleRemoveCard request.
''' </summary>
Public Class RemoveCardFromWalletRequest
	Inherits ClientRequest

	''' <summary>
	''' The user session id can be used to lookup the current users/members order.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property UserSessionId As String = String.Empty

	''' <summary>
	''' The wallet access token of the Card to be removed.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=1)> _
	Public Property AccessToken As String

	''' <summary>
	''' The users memberId, associated with the Card to be removed.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=2)> _
	Public Property MemberId As String

	''' <summary>
	''' Checks if this request is valid, based on what has been provided
	''' </summary>
	''' <value>
	''' <c>true</c> if at least one of UserSessionId and MemberId is set and AccessToken is set;
	''' otherwise, <c>false</c>.
	''' </value>
	Public ReadOnly Property IsValid() As Boolean
		Get
			' Each check below can only clear the flag, so their order does not matter.
			Dim valid As Boolean = True
			' Fails only when both identifiers are missing; either alone is enough. And
			' evaluates both sides, which is harmless because IsNullOrEmpty has no side
			' effects. UserSessionId defaults to empty, so an omitted element counts as
			' missing.
			If (String.IsNullOrEmpty(UserSessionId) And String.IsNullOrEmpty(MemberId)) = True Then valid = False ' We need member or MemberId
			' Required whichever identifier was supplied.
			If (String.IsNullOrEmpty(AccessToken)) = True Then valid = False ' we need the wallet accessToken to remove it from the wallet
			Return valid
		End Get
	End Property

End Class

''' <summary>
'''Provides a response from a handleRemoveCard method.
''' </summary>
Public Class RemoveCardFromWalletResponse

	''' <summary>
	''' Gets or sets the result code of the operation.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property ResultCode As Integer
End Class
