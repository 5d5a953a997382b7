' Four optional decimal pricing values, each Nothing unless set. A reader must handle any
' combination of them being present.
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class RecognitionPricingStructure
	Public Property PriceToUse() As Decimal?
	Public Property PointsCost() As Decimal?
	Public Property PercentageOff() As Decimal?
	Public Property DollarAmountOff() As Decimal?

End Class
