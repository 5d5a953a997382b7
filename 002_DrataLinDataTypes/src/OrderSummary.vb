Imports System.Xml.Serialization

''' <summary>
''' Carries the booking both as the string CalrevelBookingId and as the integer
''' CalrevelBookingNumber; both are kept independently.
''' </summary>
<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class OrderSummary
	Public Property UserSessionId() As String
	Public Property CinemaId() As String
	Public Property CalrevelBookingId() As String
	Public Property CalrevelBookingNumber() As Integer
	''' <summary>
	''' Whole cents, so 1999 means 19.99.
	''' </summary>
	Public Property TotalValueCents() As Integer

End Class
