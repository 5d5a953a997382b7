' Records an approved ticket price in cents and a quantity for a card, with element order fixed
' from 0 to 4. Its XML root namespace differs from the DataTypes classes beside it.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.ServiceContracts/1")> _
Public Class MemberTicketApproval

	<XmlElement(Order:=0)> _
	Public Property TicketTypeCode() As String

	<XmlElement(Order:=1)> _
	Public Property MemberProviderName() As String

	<XmlElement(Order:=2)> _
	Public Property CardNumber() As String

	<XmlElement(Order:=3)> _
	Public Property ApprovedPriceInCents() As Long

	<XmlElement(Order:=4)> _
	Public Property ApprovedQty() As Integer

End Class
