' Holds one entry of RemoveConcessionsRequest's removal list, serialized to XML as ItemId then
' Quantity.
Option Strict On
Option Explicit On

Imports System.Xml
Imports System.Xml.Serialization

<XmlRoot([Namespace]:="http://cinema.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class ConcessionRemoval

	<XmlElement(Order:=0)> Public ItemId As String

	''' <summary>
	''' Nullable, so an entry can be sent without a quantity.
	''' </summary>
	<XmlElement(Order:=1)> Public Quantity As Integer?
End Class
