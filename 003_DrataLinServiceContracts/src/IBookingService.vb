' Declares the SOAP contract of a booking service with five operations: marking a booking as
' collected, cancelling, listing bookings, fetching one booking and refunding. Each operation
' takes one request object, and each returns its own response type except MarkBookingAsCollected,
' which returns the plain Response. The attributes fix the message shape and SOAP actions that
' clients depend on, so renaming an operation or message changes the wire contract.
Imports DrataLin.DataTypes
Imports System.Web.Services
Imports System.ServiceModel
Imports System.ServiceModel.Web

''' <summary>
''' The binding claims WS-I Basic Profile 1.1 conformance and emits that claim in the generated
''' WSDL, so changes to the contract must stay within that profile.
''' </summary>
<WebServiceBinding(Name:="BookingService", ConformsTo:=WsiProfiles.BasicProfile1_1, EmitConformanceClaims:=True)> _
<WebService([Namespace]:="http://cinema-services.example/services/DrataLin.ServiceContracts/1", Name:="BookingService")> _
Public Interface IBookingService

    ''' <summary>
    ''' Bare parameter style makes the request object itself the SOAP body element, with no wrapper
    ''' named after the operation. Every method below uses it, and each action URI is the service
    ''' namespace followed by the message name.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/MarkBookingAsCollected", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="MarkBookingAsCollected")>
    Function MarkBookingAsCollected(ByVal MarkBookingAsCollectedRequest As MarkBookingAsCollectedRequest) As Response

    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/CancelBooking", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="CancelBooking")>
    Function CancelBooking(ByVal CancelBookingRequest As CancelBookingRequest) As CancelBookingResponse

    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetBookings", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetBookings")>
    Function GetBookings(ByVal GetBookingsRequest As GetBookingsRequest) As GetBookingsResponse

    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetSingleBooking", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetSingleBooking")>
    Function GetSingleBooking(ByVal GetSingleBookingRequest As GetSingleBookingRequest) As GetSingleBookingResponse

    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/RefundBooking", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="RefundBooking")>
    Function RefundBooking(ByVal RefundBookingRequest As RefundBookingRequest) As RefundBookingResponse

End Interface
