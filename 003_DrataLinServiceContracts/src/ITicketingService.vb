Imports System.Web.Services
Imports System.Web.Services.Protocols

''' <summary>
''' Every operation uses Bare parameter style. The XmlElement name on each parameter, not the
''' parameter name, is the body element clients send.
''' </summary>
<WebService(Namespace:="http://services.example/services/DrataLin.ServiceContracts/1", Name:="TicketingService")> _
<WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1, EmitConformanceClaims:=True, Name:="TicketingService")> _
Public Interface ITicketingService

    ''' <summary>
    ''' The messageName, the SOAP action and the request element name are the wire contract.
    ''' Changing any one of them breaks clients built against the published WSDL.
    ''' </summary>
    <WebMethod(messageName:="GetOrder")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/GetOrder", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function GetOrder(<System.Xml.Serialization.XmlElement("GetOrderRequest")> ByVal getOrderRequest As GetOrderRequest) As GetOrderResponse

    ''' <summary>
    ''' The action is the service namespace followed by a slash and the message name, here
    ''' AddTickets. Most operations keep this exact pattern, so a new one should repeat it unless
    ''' the published names already differ.
    ''' </summary>
    <WebMethod(messageName:="AddTickets")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/AddTickets", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function AddTickets(<System.Xml.Serialization.XmlElement("AddTicketsRequest")> ByVal addTicketsRequest As AddTicketsRequest) As AddTicketsResponse

    ''' <summary>
    ''' Because Bare style puts the request object itself in the SOAP body, RemoveTicketsRequest and
    ''' AddTicketsRequest must stay distinct element names, or the two operations would send
    ''' identical-looking bodies under the Basic Profile binding.
    ''' </summary>
    <WebMethod(messageName:="RemoveTickets")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/RemoveTickets", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function RemoveTickets(<System.Xml.Serialization.XmlElement("RemoveTicketsRequest")> ByVal removeTicketsRequest As RemoveTicketsRequest) As RemoveTicketsResponse

    ''' <summary>
    ''' Bare style allows just this one parameter. A second parameter would put two top-level
    ''' elements in the body, which a document-literal binding claiming Basic Profile 1.1
    ''' conformance does not permit.
    ''' </summary>
    <WebMethod(messageName:="AddConcessions")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/AddConcessions", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function AddConcessions(<System.Xml.Serialization.XmlElement("AddConcessionsRequest")> ByVal addConcessionsRequest As AddConcessionsRequest) As AddConcessionsResponse

    ''' <summary>
    ''' XmlSerializer writes the returned RemoveConcessionsResponse object as the response body.
    ''' Renaming or retyping its public members changes the WSDL schema and breaks clients just as
    ''' renaming the request element would.
    ''' </summary>
    <WebMethod(messageName:="RemoveConcessions")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/RemoveConcessions", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function RemoveConcessions(<System.Xml.Serialization.XmlElement("RemoveConcessionsRequest")> ByVal removeConcessionsRequest As RemoveConcessionsRequest) As RemoveConcessionsResponse

    ''' <summary>
    ''' Returns the shared Response type rather than a dedicated response type like the other
    ''' operations.
    ''' </summary>
    <WebMethod(messageName:="CancelOrder")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/CancelOrder", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function CancelOrder(<System.Xml.Serialization.XmlElement("CancelOrderRequest")> ByVal cancelOrderRequest As CancelOrderRequest) As Response

    ''' <summary>
    ''' GetSessionSeatDataRequest and GetSessionSeatDataResponse are built and read by
    ''' XmlSerializer. They need a public parameterless constructor and public read/write members,
    ''' or their fields never reach the wire.
    ''' </summary>
    <WebMethod(messageName:="GetSessionSeatData")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/GetSessionSeatData", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function GetSessionSeatData(<System.Xml.Serialization.XmlElement("GetSessionSeatDataRequest")> ByVal getSessionSeatDataRequest As GetSessionSeatDataRequest) As GetSessionSeatDataResponse

    ''' <summary>
    ''' ASMX routes Bare requests by the SOAPAction header by default. Each action string in this
    ''' interface must therefore be unique, or a request could not be matched to SetSelectedSeats or
    ''' any other single method.
    ''' </summary>
    <WebMethod(messageName:="SetSelectedSeats")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/SetSelectedSeats", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function SetSelectedSeats(<System.Xml.Serialization.XmlElement("SetSelectedSeatsRequest")> ByVal setSelectedSeatsRequest As SetSelectedSeatsRequest) As SetSelectedSeatsResponse

    ''' <summary>
    ''' No Use argument is given, so the message stays literal. Setting Use to Encoded here would
    ''' contradict the Basic Profile claim that EmitConformanceClaims writes into the WSDL for the
    ''' whole binding.
    ''' </summary>
    <WebMethod(messageName:="ResetOrderExpiry")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/ResetOrderExpiry", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function ResetOrderExpiry(<System.Xml.Serialization.XmlElement("ResetOrderExpiryRequest")> ByVal resetOrderExpiryRequest As ResetOrderExpiryRequest) As ResetOrderExpiryResponse

    ''' <summary>
    ''' CompleteOrder returns its own CompleteOrderResponse rather than the shared Response. Clients
    ''' read this operation's reply through that dedicated schema type.
    ''' </summary>
    <WebMethod(messageName:="CompleteOrder")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/CompleteOrder", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function CompleteOrder(<System.Xml.Serialization.XmlElement("CompleteOrderRequest")> ByVal completeOrderRequest As CompleteOrderRequest) As CompleteOrderResponse

    ''' <summary>
    ''' The messageName becomes the operation name in the WSDL portType and binding. Generated
    ''' client proxies therefore name their method OrderPayment after it, whatever the .NET method
    ''' is called.
    ''' </summary>
    <WebMethod(messageName:="OrderPayment")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/OrderPayment", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function OrderPayment(<System.Xml.Serialization.XmlElement("OrderPaymentRequest")> ByVal orderPaymentRequest As OrderPaymentRequest) As OrderPaymentResponse

    ''' <summary>
    ''' The wire names differ from the method name: the message is ApplyDiscounts, the action is
    ''' ApplyItemDiscounts and the element is SelectItemDiscountsRequest. Clients must use all three
    ''' exactly as written.
    ''' </summary>
    <WebMethod(messageName:="ApplyDiscounts")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/ApplyItemDiscounts", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function ApplyDiscounts(<System.Xml.Serialization.XmlElement("SelectItemDiscountsRequest")> ByVal selectItemDiscountsRequest As ApplyDiscountsRequest) As ApplyDiscountsResponse

    ''' <summary>
    ''' The method name is plural, but the message, action and element use the singular
    ''' ValidateMemberTicket, which is all clients see.
    ''' </summary>
    <WebMethod(messageName:="ValidateMemberTicket")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/ValidateMemberTicket", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function ValidateMemberTickets(<System.Xml.Serialization.XmlElement("ValidateMemberTicketRequest")> ByVal validateMemberTicketRequest As ValidateMemberTicketRequest) As ValidateMemberTicketResponse

    ''' <summary>
    ''' The request and response element names both carry the full ExternalPaymentStarting prefix.
    ''' This keeps them unique among all the schema types published under the single service
    ''' namespace.
    ''' </summary>
    <WebMethod(messageName:="ExternalPaymentStarting")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/ExternalPaymentStarting", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function ExternalPaymentStarting(<System.Xml.Serialization.XmlElement("ExternalPaymentStartingRequest")> ByVal externalPaymentStartingRequest As ExternalPaymentStartingRequest) As ExternalPaymentStartingResponse

    ''' <summary>
    ''' GetCardWallet takes a request object even for a read, since Bare style needs exactly one
    ''' body element per message. That element is named GetCardWalletRequest.
    ''' </summary>
    <WebMethod(messageName:="GetCardWallet")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/GetCardWallet", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function GetCardWallet(<System.Xml.Serialization.XmlElement("GetCardWalletRequest")> ByVal getCardWalletRequest As GetCardWalletRequest) As GetCardWalletResponse

    ''' <summary>
    ''' RemoveCardFromWallet has its own action and request element, separate from GetCardWallet. A
    ''' client must send RemoveCardFromWalletRequest with the matching action, or the request
    ''' reaches the wrong method.
    ''' </summary>
    <WebMethod(messageName:="RemoveCardFromWallet")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/RemoveCardFromWallet", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function RemoveCardFromWallet(<System.Xml.Serialization.XmlElement("RemoveCardFromWalletRequest")> ByVal removeCardFromWalletRequest As RemoveCardFromWalletRequest) As RemoveCardFromWalletResponse

    ''' <summary>
    ''' AddSeasonPassTickets is a separate wire operation from AddTickets. It has its own request
    ''' element, action and response type, so changes to either contract leave the other untouched.
    ''' </summary>
    <WebMethod(messageName:="AddSeasonPassTickets")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/AddSeasonPassTickets", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function AddSeasonPassTickets(<System.Xml.Serialization.XmlElement("AddSeasonPassTicketsRequest")> ByVal addSeasonPassTicketsRequest As AddSeasonPassTicketsRequest) As AddSeasonPassTicketsResponse

    ''' <summary>
    ''' QueryOrderBookingStatus follows the same triple of message name, action suffix and element
    ''' name as most operations. All three must change together if it is ever renamed.
    ''' </summary>
    <WebMethod(messageName:="QueryOrderBookingStatus")> _
    <SoapDocumentMethod(Action:="http://services.example/services/DrataLin.ServiceContracts/1/QueryOrderBookingStatus", ParameterStyle:=SoapParameterStyle.Bare)> _
    Function QueryOrderBookingStatus(<System.Xml.Serialization.XmlElement("QueryOrderBookingStatusRequest")> ByVal queryOrderBookingStatusRequest As QueryOrderBookingStatusRequest) As QueryOrderBookingStatusResponse

End Interface
