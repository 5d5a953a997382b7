' Holds an order's totals, sessions, concessions and customer for XML exchange, with amounts in
' integer cents. The constructor sets only the two ids to empty, so the arrays and Customer stay
' Nothing until they are assigned.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class Order
	Public Sub New()
		UserSessionId = ""
		CinemaId = ""
	End Sub

	Public Property UserSessionId() As String
	Public Property CinemaId() As String
	Public Property TotalValueCents() As Integer
	Public Property BookingFeeValueCents() As Integer
	Public Property TotalOrderCount() As Integer
	Public Property Sessions() As Session()
	Public Property Concessions() As Concession()
	Public Property Customer() As Customer
	Public Property CalrevelTransactionNumber() As Integer
	Public Property CalrevelBookingNumber() As Integer
	Public Property LastUpdated() As Date
	Public Property TotalTicketFeeValueInCents() As Integer?

End Class
