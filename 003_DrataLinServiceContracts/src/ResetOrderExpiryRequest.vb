Option Strict On
Option Explicit On

''' <summary>
''' Carries a request to resetOrderExpiry
''' </summary>
<System.Xml.Serialization.XmlRoot(Namespace:="http://cinema.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)> _
Public Class ResetOrderExpiryRequest
	Inherits ClientRequest

	''' <summary>
	''' The user session id can be used to lookup the current users/members order.
	''' </summary>
	<System.Xml.Serialization.XmlElement(Order:=0)> _
	Public Property UserSessionId As String = ""


End Class
