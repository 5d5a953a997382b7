Option Strict On
Option Explicit On

Imports DrataLin.DataTypes

''' <summary>
''' Carries a request to getOrder
''' </summary>
<System.Xml.Serialization.XmlRoot(Namespace:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class GetOrderRequest
	Inherits ClientRequest

	''' <summary>
	''' The user session id can be used to lookup the current users/members order.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property UserSessionId As String

	''' <summary>
	''' Gets or sets a value indicating the processing of the order value stored by peacock is required. BMA-4288
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=1)> _
	Public Property ProcessOrderValue As Boolean

	''' <summary>
	''' Gets or sets the Booking Mode to enforce. This option is for members only. The default option is that
	''' an order is returned in 'Member' or 'Guest' mode based on the session data. Submitting a bookingMode
	''' value of 0 here allows both standard 'guest' tickets and member tickets for one or more members to be
	''' returned. This is useful in a staff environment where a general booking (e.g. 2 adult tickets) is being
	''' made for a member and their friends. Another member can resolve the session to create an order and then
	''' apply_tickets_discounts to for tickets referencing the member
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=2)> _
	Public Property BookingMode As Integer?


End Class


''' <summary>
''' Provides a response from a GetOrder method.
''' </summary>
<System.Xml.Serialization.XmlRoot(Namespace:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class GetOrderResponse
	''' <summary>
	''' Gets or set the current order object for the current user session.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=1)> _
	Public Property Order As DrataLin.DataTypes.Order

	''' <summary>
	''' Gets or sets the Result Code for the operation.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property Result As ResultCode

End Class
