Imports System.ServiceModel
Imports System.ServiceModel.Web

''' <summary>
''' Every operation here is a POST with a Bare body style. The request object is the whole JSON
''' body, and the response comes back without a wrapper named after the operation. Bare allows
''' only one body parameter, so adding a second parameter to any of these methods makes WCF
''' reject the contract when the service opens. The namespace matches the other contracts, and
''' changing it changes the contract that clients are built against.
''' </summary>
<ServiceContract([Namespace]:="http://cinema-services.example/services/DrataLin.ServiceContracts/1")> _
Public Interface IRESTBooking
#Region "Bookings"

    ''' <summary>
    ''' Marks a booking as collected.
    ''' </summary>
    ''' <returns>A Response object indicating success</returns>
    ''' <remarks>This operation will raise an error wrapped in a FaultException
    ''' or a System.ServiceModel.Channels.CommunicationException</remarks>
    <OperationContract()>
    <WebInvoke(Method:="POST", UriTemplate:="booking/markcollected", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function MarkBookingAsCollected(ByVal request As MarkBookingAsCollectedRequest) As Response

    ''' <summary>
    ''' Cancels a member or anonymous booking as processed by the Buy Gateway
    ''' </summary>
    ''' <returns>CancelBookingResponse</returns>
    <WebInvoke(Method:="POST", UriTemplate:="booking/cancel", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    <OperationContract()>
    Function CancelBooking(ByVal request As CancelBookingRequest) As CancelBookingResponse

    ''' <summary>
    ''' Gets member (limited to active bookings in the last 6 months) and
    ''' anonymous bookings for a given EmailAddress and Cinema ID.
    ''' </summary>
    <OperationContract()>
    <WebInvoke(Method:="POST", UriTemplate:="booking/search", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function GetBookings(ByVal request As GetBookingsRequest) As GetBookingsResponse

    ''' <summary>
    ''' Get a single booking, using WebInvoke over WebGet mostly due
    ''' to variability of the parameters being passed in
    ''' </summary>
    <OperationContract()>
    <WebInvoke(Method:="POST", UriTemplate:="booking", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function GetSingleBooking(ByVal request As GetSingleBookingRequest) As GetSingleBookingResponse

    ''' <summary>
    '''  Refunds a booking (Typically a CreditCard Payment)
    '''  This interface has been preliminary based on on the visService Refund Interface
    ''' </summary>
    <OperationContract()>
    <WebInvoke(Method:="POST", UriTemplate:="booking/refund", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)>
    Function RefundBooking(ByVal request As RefundBookingRequest) As RefundBookingResponse


#End Region
End Interface
