' One entry of SeasonPass.Tickets, holding only an integer session id.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class SeasonPassTicket

	<XmlElement(Order:=0)> _
	Public Property SessionId() As Integer

End Class
