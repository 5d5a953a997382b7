' Holds one member balance for XML exchange, with element order fixed from 0 to 8 by the
' attributes. The constructor sets the three leading strings to empty, so they are written as
' empty elements instead of being left out. NameAlt and NameTranslations start as Nothing, so
' callers must check NameTranslations before iterating it.
Imports System.Xml.Serialization
Imports System.Collections.Generic

<XmlRoot([Namespace]:="http://calrevel.co.nz/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class MemberBalance
	Public Sub New()
		BalanceTypeID = ""
		Name = ""
		Message = ""
	End Sub

	<XmlElement(Order:=0)> _
	Public Property BalanceTypeID() As String

	<XmlElement(Order:=1)> _
	Public Property Name() As String

	<XmlElement(Order:=2)> _
	Public Property Message() As String

	<XmlElement(Order:=3)> _
	Public Property PointsRemaining() As Decimal

	<XmlElement(Order:=4)> _
	Public Property LifetimePointsBalanceDisplay() As Decimal

	<XmlElement(Order:=5)> _
	Public Property IsDefault() As Boolean

	<XmlElement(Order:=6)> _
	Public Property NameAlt() As String

	<XmlArray(Order:=7)> _
	Public Property NameTranslations() As List(Of Translation)

	<XmlElement(Order:=8)> _
	Public Property RedemptionRate() As Decimal?

End Class
