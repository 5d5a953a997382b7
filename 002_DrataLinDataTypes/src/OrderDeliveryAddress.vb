' Plain record of ten address strings, used for both the billing and the delivery address in
' OrderDelivery. There is no constructor, so unset fields stay Nothing and are left out of the
' serialized XML.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class OrderDeliveryAddress
	Public Property Name() As String
	Public Property CompanyName() As String
	Public Property Address1() As String
	Public Property Address2() As String
	Public Property Address3() As String
	Public Property Town() As String
	Public Property Country() As String
	Public Property Postcode() As String
	Public Property PhoneNumber() As String
	Public Property Email() As String

End Class
