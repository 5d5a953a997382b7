' Groups the gift flags and gift message with a billing address and a delivery address. Nothing is
' initialised, so both addresses are Nothing until set.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class OrderDelivery
	Public Property IsGift() As Boolean
	Public Property IsGiftWrapped() As Boolean
	Public Property GiftMessage() As String
	Public Property BillingAddress() As OrderDeliveryAddress
	Public Property DeliveryAddress() As OrderDeliveryAddress

End Class
