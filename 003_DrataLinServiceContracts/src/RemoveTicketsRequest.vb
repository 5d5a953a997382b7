Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Carries a request to remove tickets for a member session.
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class TicketRemoval

	<XmlElement(Order:=0)> Public SessionId As Long

	''' <summary>
	''' Starts empty, so a removal sent without this element yields an empty list rather than
	''' Nothing; the same holds for PackageTicketIds.
	''' </summary>
	<XmlArray(Order:=1)> Public Tickets As List(Of Long) = New List(Of Long)

	<XmlArray(Order:=2)> Public PackageTicketIds As List(Of Integer) = New List(Of Integer)

End Class


''' <summary>
''' Carries a request to remove tickets for a member session.
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class RemoveTicketsRequest
	Inherits ClientRequest

	''' <summary>
	''' Gets or set the UserSessionId used to locate the member session.
	''' </summary>
	<XmlElement(Order:=0)> Public Property UserSessionId() As String

	''' <summary>
	''' No initializer, so this is Nothing when the request omits the element.
	''' </summary>
	<XmlArray(Order:=1)> Public Property TicketRemovals() As List(Of TicketRemoval)

	''' <summary>
	''' Gets or sets a value indicating whether the order should be returned.
	''' </summary>
	<XmlElement(Order:=2)> Public Property ReturnOrder() As Boolean
End Class
