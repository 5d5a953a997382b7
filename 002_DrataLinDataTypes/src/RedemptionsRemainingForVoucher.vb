' Reports, for a ticket type and barcode, how many redemptions a voucher has left. The count
' defaults to zero.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class RedemptionsRemainingForVoucher
	Public Property TicketTypeCode() As String
	Public Property Barcode() As String
	Public Property NumberOfRedemptionsRemaining() As Integer

End Class
