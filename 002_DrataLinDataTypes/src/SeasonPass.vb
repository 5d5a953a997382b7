' Describes a season pass by ticket type id and quantity. Its SeasonPassTicket list is serialized
' as a wrapped array at order 2 and starts as Nothing.
Imports System.Xml.Serialization
Imports System.Collections.Generic

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class SeasonPass
	<XmlElement(Order:=0)> _
	Public Property SeasonPassTicketTypeId() As Integer

	<XmlElement(Order:=1)> _
	Public Property Qty() As Integer

	<XmlArray(Order:=2)> _
	Public Property Tickets() As List(Of SeasonPassTicket)

End Class
