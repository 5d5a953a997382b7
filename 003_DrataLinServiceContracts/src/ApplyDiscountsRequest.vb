' Defines the request that applies concession and ticket discounts to the order of a user session.
' The XmlInclude attributes register both applied-discount types with the serializer. IsValid
' checks the request before it is used.
Imports System.Xml.Serialization
Imports DrataLin.DataTypes
Imports System.Collections.Generic

<XmlRoot("ApplyDiscountsRequest", Namespace:="http://calrevel.example/services/DrataLin.ServiceContracts/1", IsNullable:=False)>
<XmlInclude(GetType(ConcessionDiscountApplied))>
<XmlInclude(GetType(TicketDiscountApplied))>
Public Class ApplyDiscountsRequest
    Inherits ClientRequest
    Implements IReturnOrderRequest

    <XmlElement(Order:=0)>
    Public Property UserSessionId As String Implements IReturnOrderRequest.UserSessionId

    <XmlArray(Order:=1)>
    Public Property ConcessionDiscounts As List(Of ConcessionDiscountApplied)

    <XmlArray(Order:=2)>
    Public Property TicketDiscounts As List(Of TicketDiscountApplied)

#Region "IReturnOrderRequest Properties"

    <XmlElement(Order:=3)>
    Public Property ReturnOrder As Boolean Implements IReturnOrderRequest.ReturnOrder

#End Region

    Public Function IsValid() As Boolean
        If String.IsNullOrEmpty(UserSessionId) Then Return False
        ' The request fails only when both lists are Nothing. An empty list counts as present, so
        ' an empty TicketDiscounts with a null ConcessionDiscounts still passes.
        If TicketDiscounts Is Nothing AndAlso ConcessionDiscounts Is Nothing Then Return False

        Return True
    End Function
End Class
