Option Strict On

Imports System.Xml.Serialization
Imports DrataLin.DataTypes

''' <summary>
''' Carries a request to query the booking status of an Order 
''' from multiple client-ids. 
'''Used in the WcfClient to redirect from ExternalPayment (Geo Block).
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class QueryOrderBookingStatusRequest

	''' <summary>
	''' Gets or set the Member Session ID. 
	''' </summary>
	<XmlElement(Order:=1)> _
	Public Property UserSessionId As String

	''' <summary>
	''' Gets or set the name Client Id is saved under against the order. 
	''' </summary>
	<XmlElement(Order:=2)> _
	Public Property ClientId As String

	''' <summary>
	''' Gets or sets the UTC date time the requesting client last queried this history-ID
	''' Allows for a limited DB query
	''' </summary>
	<XmlElement(Order:=3)> _
	Public Property LimitToOrdersStartedFrom As Date?
End Class

''' <summary>
''' Unlike the responses derived from Response, this carries a plain integer code with no
''' mapping onto ResultCode, so undefined values pass through unchanged.
''' </summary>
<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class QueryOrderBookingStatusResponse

	''' <summary>
	''' Gets or sets the response code. 
	''' </summary>
	Public Property ResponseCode As Integer
	Public Property ResponseDescription As String
	''' <summary>
	''' Has no initializer, so it is Nothing unless the handler fills it.
	''' </summary>
	Public Property OrderSummary As OrderSummary

End Class
