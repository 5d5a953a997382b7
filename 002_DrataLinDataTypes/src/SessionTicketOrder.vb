' Ticket-type quantities requested for one session, serialized as XML.
Imports System.Xml.Serialization

<XmlRoot(Namespace:="http://ticketing.example/services/DrataLin.DataTypes/1/", IsNullable:=False)> _
Public Class SessionTicketOrder
    <XmlElement(Order:=0)> _
    Public Property SessionId As Integer

    ''' <summary>
    ''' The list is created empty, so callers can add to it without a null check.
    ''' </summary>
    <XmlArray(Order:=1)> _
    Public Property TicketTypes As New List(Of TicketType)

End Class
