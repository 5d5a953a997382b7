' Declares the WCF web contract for building and paying for a ticketing order. It covers reading
' the order, adding and removing tickets, concessions and season-pass tickets, choosing seats,
' applying discounts and keeping the order alive. Payment goes through CompleteOrder, OrderPayment
' or the external payment start. Every operation takes one bare request object and answers in
' JSON. Most use POST, but removals use DELETE on the same path as the matching add, so
' order/tickets, order/concessions and wallet each serve two operations told apart by HTTP method.
' The contract itself fixes no call order.
Imports DrataLin.DataTypes
Imports System
Imports System.ServiceModel
Imports DrataLin.ServiceContracts.Data
Imports System.ServiceModel.Web

''' <summary>
''' Ticket Service
''' </summary>
<ServiceContract([Namespace]:="http://ticketing.example/services/DrataLin.ServiceContracts/1")> _
Public Interface IRESTTicketing

    ''' <summary>
    ''' Gets the order details
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetOrder(ByVal request As GetOrderRequest) As GetOrderResponse


    ''' <summary>
    ''' Adds tickets to the order
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/tickets", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function AddTickets(ByVal request As AddTicketsRequest) As AddTicketsResponse


    ''' <summary>
    ''' Removes Tickets from the Order
    ''' </summary>
    <WebInvoke(UriTemplate:="order/tickets", Method:="DELETE", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function RemoveTickets(ByVal request As RemoveTicketsRequest) As RemoveTicketsResponse

    ''' <summary>
    ''' Adds concessions to the order
    ''' </summary>
    <WebInvoke(UriTemplate:="order/concessions", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function AddConcessions(ByVal request As AddConcessionsRequest) As AddConcessionsResponse


    ''' <summary>
    ''' Removes Concessions from the Order
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/concessions", Method:="DELETE", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function RemoveConcessions(ByVal request As RemoveConcessionsRequest) As RemoveConcessionsResponse

    ''' <summary>
    ''' Cancels the current state of the order
    ''' </summary>
    <WebInvoke(UriTemplate:="order/cancel", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function CancelOrder(ByVal request As CancelOrderRequest) As Response

    ''' <summary>
    ''' Gets the session seat data
    ''' </summary>
    <WebInvoke(UriTemplate:="/order/seats/get", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function GetSessionSeatData(ByVal request As GetSessionSeatDataRequest) As GetSessionSeatDataResponse

    ''' <summary>
    ''' Shares its request and response types with GetSessionSeatData but is exposed at the template
    ''' seats. Obsolete only raises a compiler warning where code calls it through this interface.
    ''' HTTP clients posting to seats still reach it, and removing it would take that route away.
    ''' </summary>
    <OperationContract()> _
    <Obsolete()> _
    <WebInvoke(UriTemplate:="seats", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetSessionSeatDataDeprecated(ByVal request As GetSessionSeatDataRequest) As GetSessionSeatDataResponse

    ''' <summary>
    ''' Sets the selected seats
    ''' </summary>
    <WebInvoke(UriTemplate:="order/seats", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function SetSelectedSeats(ByVal request As SetSelectedSeatsRequest) As SetSelectedSeatsResponse

    ''' <summary>
    ''' Sets the order expiry time
    ''' </summary>
    <WebInvoke(UriTemplate:="order/continue", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function ResetOrderExpiry(ByVal request As ResetOrderExpiryRequest) As ResetOrderExpiryResponse


    ''' <summary>
    ''' Starts an external payment
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/startexternalpayment", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function ExternalPaymentStarting(ByVal request As ExternalPaymentStartingRequest) As ExternalPaymentStartingResponse

    ''' <summary>
    ''' Completes the order
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/payment", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function CompleteOrder(ByVal request As CompleteOrderRequest) As CompleteOrderResponse

    ''' <summary>
    ''' Attempts to pay for a pending order
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/paymentonly", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function OrderPayment(ByVal request As OrderPaymentRequest) As OrderPaymentResponse


    ''' <summary>
    ''' Applies the selected discounts to their corresponding items in the order
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/discount", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function ApplyDiscounts(ByVal SelectItemDiscountsRequest As ApplyDiscountsRequest) As ApplyDiscountsResponse


    ''' <summary>
    ''' Validates the member tickets in the order
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/validate/membertickets", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function ValidateMemberTickets(ByVal ValidateMemberTicketRequest As ValidateMemberTicketRequest) As ValidateMemberTicketResponse

    ''' <summary>
    ''' Shares the template wallet with RemoveCardFromWallet, and WCF picks between them by HTTP
    ''' method. Each template and method pair must stay unique, or the service host fails when it
    ''' opens.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="wallet", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetCardWallet(ByVal request As GetCardWalletRequest) As GetCardWalletResponse

    ''' <summary>
    ''' Like RemoveTickets and RemoveConcessions, it reads its data from the body of a DELETE rather
    ''' than from the path, because the template has no variables.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="wallet", Method:="DELETE", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function RemoveCardFromWallet(ByVal request As RemoveCardFromWalletRequest) As RemoveCardFromWalletResponse

    ''' <summary>
    ''' Uses a route and request type separate from AddTickets at order/tickets, so the two request
    ''' shapes can differ.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/season-passes", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function AddSeasonPassTickets(ByVal addSeasonPassTicketsRequest As AddSeasonPassTicketsRequest) As AddSeasonPassTicketsResponse

    ''' <summary>
    ''' A POST like the other reads in this contract. The query travels inside
    ''' QueryOrderBookingStatusRequest because the template has no variables.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="order/query-booking-status", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function QueryOrderBookingStatus(ByVal queryOrderBookingStatusRequest As QueryOrderBookingStatusRequest) As QueryOrderBookingStatusResponse

End Interface
