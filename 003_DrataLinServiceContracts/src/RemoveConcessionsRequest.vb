Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Xml.Serialization

''' <summary>
''' Carries a request to remove concessions for a member session.
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class RemoveConcessionsRequest
	Inherits ClientRequest

	''' <summary>
	''' Gets or set the UserSessionId used to locate the member session.
	''' </summary>
	<XmlElement(Order:=0)> Public Property UserSessionId() As String

	''' <summary>
	''' No initializer: stays Nothing when the request omits the element, unlike the lists in
	''' TicketRemoval, which start empty, so readers must allow for Nothing.
	''' </summary>
	<XmlArray(Order:=1)> Public Property ConcessionRemovals() As List(Of ConcessionRemoval)

	''' <summary>
	''' Gets or sets a value indicating whether the concessions list contained by the order should be returned.
	''' </summary>
	<XmlElement(Order:=2)> Public Property ReturnOrder() As Boolean
End Class
