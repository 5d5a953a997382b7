Imports DrataLin.DataTypes
Imports System.Web.Services
Imports System.ServiceModel
Imports System.ServiceModel.Web

''' <summary>
''' The booking, data and loyalty services share this XML namespace, and each SOAP action is that namespace
''' plus the method name. MessageName names the operation in the WSDL and must be unique within
''' the service. Changing a namespace, an action or a MessageName changes the WSDL and breaks
''' existing clients. The binding claims WS-I Basic Profile 1.1 conformance and emits that
''' claim.
''' </summary>
<WebServiceBinding(Name:="DataService", ConformsTo:=WsiProfiles.BasicProfile1_1, EmitConformanceClaims:=True)> _
<WebService([Namespace]:="http://cinema-services.example/services/DrataLin.ServiceContracts/1", Name:="DataService")> _
Public Interface IDataService


    ''' <summary>
    ''' Bare parameter style makes the request object the whole SOAP body, so each operation
    ''' here takes one parameter. The parameter's name becomes the body element name, so
    ''' renaming it changes the message.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetCinemaList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod([MessageName]:="GetCinemaList")> _
    Function GetCinemaList(ByVal GetCinemaListRequest As GetCinemaListRequest) As DataResponse

    ''' <summary>
    ''' GetCinemaListAll is a separate operation from GetCinemaList and has its own request type.
    ''' Its MessageName and SOAP action must therefore differ from GetCinemaList's, even though both
    ''' return DataResponse. A caller can tell the two results apart only by which operation it
    ''' invoked.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetCinemaListAll", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetCinemaListAll")>
    Function GetCinemaListAll(ByVal GetCinemaListAllRequest As GetCinemaListAllRequest) As DataResponse

    ''' <summary>
    ''' The function name, the MessageName and the last segment of the action all read GetMovieList.
    ''' Because MessageName is set explicitly, renaming only the function leaves the message name
    ''' unchanged, while editing MessageName or the action does not.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMovieList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetMovieList")>
    Function GetMovieList(ByVal GetMovieListRequest As GetMovieListRequest) As DataResponse

    ''' <summary>
    ''' GetMovieInfoList takes a GetMovieInfoListRequest rather than a GetMovieListRequest. The two
    ''' movie operations therefore receive differently named body elements, even though both answer
    ''' with DataResponse.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMovieInfoList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetMovieInfoList")>
    Function GetMovieInfoList(ByVal GetMovieInfoListRequest As GetMovieInfoListRequest) As DataResponse

    ''' <summary>
    ''' The SOAP action sent for GetMoviePeople is the shared namespace followed by /GetMoviePeople.
    ''' The body holds one element named GetMoviePeopleRequest that carries the request's fields.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMoviePeople", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetMoviePeople")>
    Function GetMoviePeople(ByVal GetMoviePeopleRequest As GetMoviePeopleRequest) As DataResponse

    ''' <summary>
    ''' This attribute line ends without an underscore. Visual Basic continues implicitly after an
    ''' attribute, so it still applies to GetSessionList just as the underscored lines apply to
    ''' their functions.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetSessionList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>
    <WebMethod(MessageName:="GetSessionList")>
    Function GetSessionList(ByVal GetSessionListRequest As GetSessionListRequest) As DataResponse

    ''' <summary>
    ''' GetSessionInfo uses the same implicit continuation as GetSessionList. It is a separate
    ''' operation from the list, with its own action and MessageName, which is how the two are told
    ''' apart.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetSessionInfo", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>
    <WebMethod(MessageName:="GetSessionInfo")>
    Function GetSessionInfo(ByVal GetSessionInfoRequest As GetSessionInfoRequest) As DataResponse

    ''' <summary>
    ''' GetTicketTypeList is the first of three ticket-type operations. Each has its own request
    ''' type and action, so on the wire they share only the DataResponse result type.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetTicketTypeList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetTicketTypeList")>
    Function GetTicketTypeList(ByVal GetTicketTypeListRequest As GetTicketTypeListRequest) As DataResponse

    ''' <summary>
    ''' GetTicketTypeFromBarcode is the second ticket-type operation. Its request element is
    ''' GetTicketTypeFromBarcodeRequest, and its action ends in /GetTicketTypeFromBarcode, matching
    ''' the MessageName as elsewhere in this interface.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetTicketTypeFromBarcode", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetTicketTypeFromBarcode")>
    Function GetTicketTypeFromBarcode(ByVal GetTicketTypeFromBarcodeRequest As GetTicketTypeFromBarcodeRequest) As DataResponse

    ''' <summary>
    ''' GetTicketTypePackage completes the ticket-type group. Like its neighbours it returns
    ''' DataResponse, so a change to DataResponse alters the schema seen by all three at once.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetTicketTypePackage", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetTicketTypePackage")>
    Function GetTicketTypePackage(ByVal GetTicketTypePackageRequest As GetTicketTypePackageRequest) As DataResponse

    ''' <summary>
    ''' GetEventList and GetEventMovieList below are separate operations with separate request
    ''' types. Each action is paired with its own body element.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetEventList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetEventList")>
    Function GetEventList(ByVal GetEventListRequest As GetEventListRequest) As DataResponse

    ''' <summary>
    ''' The parameter name here equals its type name, GetEventMovieListRequest, so the body element
    ''' and the schema type carry the same name. Renaming either one alone would make them differ.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetEventMovieList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetEventMovieList")>
    Function GetEventMovieList(ByVal GetEventMovieListRequest As GetEventMovieListRequest) As DataResponse

    ''' <summary>
    ''' GetShowtimeDateList returns DataResponse like the list operations above. Its action is the
    ''' namespace followed by /GetShowtimeDateList.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetShowtimeDateList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetShowtimeDateList")>
    Function GetShowtimeDateList(ByVal GetShowtimeDateListRequest As GetShowtimeDateListRequest) As DataResponse

    ''' <summary>
    ''' The name GetCinemaOpForSession appears three times: in the method, in the MessageName and in
    ''' the action. These must be edited together, or clients built from the earlier WSDL stop
    ''' matching.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetCinemaOpForSession", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetCinemaOpForSession")>
    Function GetCinemaOpForSession(ByVal GetCinemaOpForSessionRequest As GetCinemaOpForSessionRequest) As DataResponse

    ''' <summary>
    ''' GetPrintStream returns DataResponse, whereas GetConcessionPrintStreams near the end returns
    ''' GetConcessionPrintStreamsResponse, so the two print operations hand back different result
    ''' types.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetPrintStream", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetPrintStream")>
    Function GetPrintStream(ByVal GetPrintStreamRequest As GetPrintStreamRequest) As DataResponse

    ''' <summary>
    ''' GetConfirmationDetails follows the same Bare pattern: one request object, a DataResponse
    ''' result and an action built from the shared namespace.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetConfirmationDetails", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetConfirmationDetails")>
    Function GetConfirmationDetails(ByVal GetConfirmationDetailsRequest As GetConfirmationDetailsRequest) As DataResponse

    ''' <summary>
    ''' GetConcessionItemsList is distinct from GetLtyMembershipConcessionItem further down. Both
    ''' return DataResponse but take different request types and actions.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetConcessionItemsList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetConcessionItemsList")>
    Function GetConcessionItemsList(ByVal GetConcessionItemsListRequest As GetConcessionItemsListRequest) As DataResponse

    ''' <summary>
    ''' GetMovieShowtimes, GetShowtimeDateList and GetSessionList each have their own message name,
    ''' so the WSDL lists them as three operations.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMovieShowtimes", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetMovieShowtimes")>
    Function GetMovieShowtimes(ByVal GetMovieShowtimesRequest As GetMovieShowtimesRequest) As DataResponse

    ''' <summary>
    ''' GetProductInfo is another DataResponse operation, and its request element is named
    ''' GetProductInfoRequest after the parameter.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetProductInfo", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetProductInfo")>
    Function GetProductInfo(ByVal GetProductInfoRequest As GetProductInfoRequest) As DataResponse

    ''' <summary>
    ''' GetClientList is the last operation before the two that return Response, so its callers
    ''' receive DataResponse like the operations above.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetClientList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetClientList")>
    Function GetClientList(ByVal GetClientListRequest As GetClientListRequest) As DataResponse

    ''' <summary>
    ''' The create and update operations return the plain Response rather than DataResponse.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/CreateClient", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="CreateClient")>
    Function CreateClient(ByVal CreateClientRequest As CreateClientRequest) As Response

    ''' <summary>
    ''' UpdateClient mirrors CreateClient, with a separate request type and action but the same
    ''' Response result. Code that handles the results of both can therefore share one path.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/UpdateClient", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="UpdateClient")>
    Function UpdateClient(ByVal UpdateClientRequest As UpdateClientRequest) As Response

    ''' <summary>
    ''' The method shares its name with its request type, but the body element takes the
    ''' parameter name GCBalanceRequest.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GiftCardBalanceRequest", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GiftCardBalanceRequest")>
    Function GiftCardBalanceRequest(ByVal GCBalanceRequest As GiftCardBalanceRequest) As DataResponse

    ''' <summary>
    ''' After GiftCardBalanceRequest the usual naming resumes: the parameter is named after its
    ''' type, so the body element is GetLtyMembershipConcessionItemRequest.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetLtyMembershipConcessionItem", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetLtyMembershipConcessionItem")>
    Function GetLtyMembershipConcessionItem(ByVal GetLtyMembershipConcessionItemRequest As GetLtyMembershipConcessionItemRequest) As DataResponse

    ''' <summary>
    ''' GetConfigSettingList closes the run of DataResponse operations. Any change to DataResponse
    ''' reaches it and all the other operations above that are declared with that type.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetConfigSettingList", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetConfigSettingList")>
    Function GetConfigSettingList(ByVal GetConfigSettingListRequest As GetConfigSettingListRequest) As DataResponse

    ''' <summary>
    ''' From here on, each operation returns its own response type instead of DataResponse.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetOrderHistory", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetOrderHistory")>
    Function GetOrderHistory(ByVal GetOrderHistoryRequest As GetOrderHistoryRequest) As GetOrderHistoryResponse

    ''' <summary>
    ''' In this interface, GetCinemaSiteGroupsResponse is used only by this operation. Changing that
    ''' type therefore changes only this operation's schema, unlike a change to DataResponse.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetCinemaSiteGroups", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetCinemaSiteGroups")>
    Function GetCinemaSiteGroups(ByVal GetCinemaSiteGroupsRequest As GetCinemaSiteGroupsRequest) As GetCinemaSiteGroupsResponse

    ''' <summary>
    ''' GetConcessionPrintStreams returns GetConcessionPrintStreamsResponse. Its plural name sets it
    ''' apart from GetPrintStream as a different operation, with a different request element and
    ''' action.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetConcessionPrintStreams", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetConcessionPrintStreams")>
    Function GetConcessionPrintStreams(ByVal GetConcessionPrintStreamsRequest As GetConcessionPrintStreamsRequest) As GetConcessionPrintStreamsResponse

    ''' <summary>
    ''' GetSessionSeatPlan is the last operation. A new operation added after it needs its own
    ''' unique MessageName, and an action built from the same namespace, to join this service's
    ''' WSDL.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetSessionSeatPlan", ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)> _
    <WebMethod(MessageName:="GetSessionSeatPlan")>
    Function GetSessionSeatPlan(ByVal GetSessionSeatPlanRequest As GetSessionSeatPlanRequest) As GetSessionSeatPlanResponse

End Interface
