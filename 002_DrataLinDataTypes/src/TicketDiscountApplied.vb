' Discount applied to a ticket, extending DiscountApplied with an optional package id.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class TicketDiscountApplied
    Inherits DiscountApplied

    ' package ONLY.
    <XmlElement(Order:=2)> _
    Public Property PackageId As Nullable(Of Integer)

End Class
