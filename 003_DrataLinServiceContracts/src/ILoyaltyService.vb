' Declares the SOAP contract of the loyalty web service as an ASP.NET web service interface, so
' the implementing service and generated clients agree on message names, SOAPAction headers and
' XML element names. Every operation uses bare document style: its single request object is the
' whole SOAP body and its return value is the whole response body. Several operations reuse the
' shared Request, Response, LoyaltyResponse and LoyaltyXMLResponse types, so on the wire they are
' told apart only by SOAPAction and by the name of the parameter element. Two operations are
' one-way Subs that send nothing back to the caller.
Imports System.Web.Services
Imports System.Xml.Serialization
Imports System.ServiceModel
Imports System.Web.Services.Protocols

''' <summary>
''' The binding claims WS-I Basic Profile 1.1 conformance, and EmitConformanceClaims writes that
''' claim into the generated WSDL. The namespace qualifies the message elements and is the prefix of
''' every SOAPAction below, so changing it breaks existing clients.
''' </summary>
<WebServiceBinding(ConformsTo:=WsiProfiles.BasicProfile1_1, EmitConformanceClaims:=True, name:="LoyaltyService"),
WebService([Namespace]:="http://cinema-services.example/services/DrataLin.ServiceContracts/1", name:="LoyaltyService")>
Public Interface ILoyaltyService
    ''' <summary>
    ''' With bare parameters the body element takes the parameter's name, here GetMemberRequest, so
    ''' renaming a parameter in this interface changes the wire format even when its type stays the
    ''' same.
    ''' </summary>
    <WebMethod(MessageName:="GetMember")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMember", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetMember(ByVal GetMemberRequest As GetMemberRequest) As LoyaltyResponse

    ''' <summary>
    ''' MessageName sets the WSDL operation name and Action must stay in step with it: each action
    ''' here is the service namespace followed by "/" and the message name.
    ''' </summary>
    <WebMethod(MessageName:="ValidateMember")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/ValidateMember", ParameterStyle:=SoapParameterStyle.Bare)>
    Function ValidateMember(ByVal ValidateMemberRequest As ValidateMemberRequest) As ValidateMemberResponse

    ''' <summary>
    ''' Checks if there already exists a member with same Title, LastName, DOB, etc. as the passed membership details.
    ''' </summary>
    ''' <param name="request">Details from new reg page</param>
    ''' <returns>Response object indicates success</returns>
    <WebMethod(MessageName:="VerifyNewMembershipDetails")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/VerifyNewMembershipDetails", ParameterStyle:=SoapParameterStyle.Bare)>
    Function VerifyNewMembershipDetails(<XmlElement("VerifyNewMembershipDetails")> ByVal request As VerifyNewMembershipDetailsRequest) As VerifyNewMembershipDetailsResponse

    ''' <summary>
    ''' LogOffMember takes the generic Request type, so only its SOAPAction and its
    ''' LogOffMemberRequest element name set it apart from the other operations that also accept
    ''' Request.
    ''' </summary>
    <WebMethod(MessageName:="LogOffMember")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/LogOffMember", ParameterStyle:=SoapParameterStyle.Bare)>
    Function LogOffMember(ByVal LogOffMemberRequest As Request) As Response

    ''' <summary>
    ''' The parameter is named GetLoyaltyItemListRequest, not GetMemberItemListRequest, and under
    ''' bare style that name becomes the body element, so clients must send
    ''' GetLoyaltyItemListRequest.
    ''' </summary>
    <WebMethod(MessageName:="GetMemberItemList")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMemberItemList", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetMemberItemList(ByVal GetLoyaltyItemListRequest As GetMemberItemListRequest) As GetMemberItemListResponse

    ''' <summary>
    ''' CreateMember accepts the general LoyaltyRequest and returns the plain Response, whereas
    ''' UpdateMember below has a dedicated request type but the same plain Response.
    ''' </summary>
    <WebMethod(MessageName:="CreateMember")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/CreateMember", ParameterStyle:=SoapParameterStyle.Bare)>
    Function CreateMember(ByVal CreateMemberRequest As LoyaltyRequest) As Response

    ''' <summary>
    ''' UpdateMember, CreateMember and LogOffMember all return the base Response, so a caller gets
    ''' only the fields that type carries and no member data.
    ''' </summary>
    <WebMethod(MessageName:="UpdateMember")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/UpdateMember", ParameterStyle:=SoapParameterStyle.Bare)>
    Function UpdateMember(ByVal UpdateMemberRequest As UpdateMemberRequest) As Response

    ''' <summary>
    ''' GetReferenceData takes no specific input beyond the generic Request. Like MemberSearch, both
    ''' list operations and TransferMember, it returns LoyaltyXMLResponse, so one response type
    ''' carries the results of all these lookups.
    ''' </summary>
    <WebMethod(MessageName:="GetReferenceData")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetReferenceData", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetReferenceData(ByVal GetReferenceDataRequest As Request) As LoyaltyXMLResponse

    ''' <summary>
    ''' MemberSearch is the only one of the LoyaltyXMLResponse lookups above with a dedicated
    ''' request type, MemberSearchRequest, so its search criteria go in that type and not in the
    ''' shared Request.
    ''' </summary>
    <WebMethod(MessageName:="MemberSearch")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/MemberSearch", ParameterStyle:=SoapParameterStyle.Bare)>
    Function MemberSearch(ByVal MemberSearchRequest As MemberSearchRequest) As LoyaltyXMLResponse


    ''' <summary>
    ''' GetMemberTransactionList takes only the generic Request. GetMemberTransactionHistory further
    ''' down takes a dedicated MemberTransactionHistoryRequest and returns its own response type.
    ''' </summary>
    <WebMethod(MessageName:="GetMemberTransactionList")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMemberTransactionList", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetMemberTransactionList(ByVal GetMemberTransactionListRequest As Request) As LoyaltyXMLResponse

    ''' <summary>
    ''' The element name GetMemberRedemptionListRequest and the action are the only things that set
    ''' this message apart from GetMemberTransactionList, because both carry the same Request type.
    ''' </summary>
    <WebMethod(MessageName:="GetMemberRedemptionList")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMemberRedemptionList", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetMemberRedemptionList(ByVal GetMemberRedemptionListRequest As Request) As LoyaltyXMLResponse


    ''' <summary>
    ''' OneWay makes the runtime acknowledge the request before the method runs, so the caller
    ''' receives neither a result nor a SOAP fault, and failures during the purge are not reported
    ''' back. This is why the operation is a Sub.
    ''' </summary>
    <WebMethod(MessageName:="PurgeExpiredMemberData")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/PurgeExpiredMemberData", ParameterStyle:=SoapParameterStyle.Bare, OneWay:=True)>
    Sub PurgeExpiredMemberData(ByVal PurgeExpiredMemberDataRequest As Request)

    ''' <summary>
    ''' This operation is also one-way, so a caller cannot tell from the call itself whether the
    ''' expiry reset succeeded and would have to read the member data afterwards to confirm it.
    ''' </summary>
    <WebMethod(MessageName:="ResetMemberExpiry")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/ResetMemberExpiry", ParameterStyle:=SoapParameterStyle.Bare, OneWay:=True)>
    Sub ResetMemberExpiry(ByVal ResetMemberExpiryRequest As Request)

    ''' <summary>
    ''' AssignMemberLogin returns LoyaltyResponse, the same type as GetMember,
    ''' SetMembershipActivated and PointsTransaction.
    ''' </summary>
    <WebMethod(MessageName:="AssignMemberLogin")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/AssignMemberLogin", ParameterStyle:=SoapParameterStyle.Bare)>
    Function AssignMemberLogin(ByVal AssignMemberLoginRequest As AssignMemberLoginRequest) As LoyaltyResponse

    ''' <summary>
    ''' GetMemberId has its own request and response pair rather than the shared loyalty types.
    ''' </summary>
    <WebMethod(MessageName:="GetMemberId")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMemberId", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetMemberId(ByVal GetMemberIdRequest As GetMemberIdRequest) As GetMemberIdResponse

    ''' <summary>
    ''' Performs admin functions for deleting a member/membership.
    ''' </summary>
    ''' <param name="MemberDeleteRequest">Administration Delete Request</param>
    ''' <returns>Scorecard Response</returns>
    <WebMethod(MessageName:="DeleteMember")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/DeleteMember", ParameterStyle:=SoapParameterStyle.Bare)>
    Function DeleteMember(ByVal MemberDeleteRequest As MemberDeleteRequest) As MemberDeleteResponse

    ''' <summary>
    ''' The message name is ReplaceCard, but the body element follows the parameter name,
    ''' MemberReplaceCardRequest, so the two names differ on the wire.
    ''' </summary>
    <WebMethod(MessageName:="ReplaceCard")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/ReplaceCard", ParameterStyle:=SoapParameterStyle.Bare)>
    Function ReplaceCard(ByVal MemberReplaceCardRequest As MemberReplaceCardRequest) As MemberReplaceCardResponse

    ''' <summary>
    ''' TransferMember returns the generic LoyaltyXMLResponse rather than a dedicated response type,
    ''' unlike ReplaceCard and DeleteMember.
    ''' </summary>
    <WebMethod(MessageName:="TransferMember")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/TransferMember", ParameterStyle:=SoapParameterStyle.Bare)>
    Function TransferMember(ByVal TransferMemberRequest As TransferMemberRequest) As LoyaltyXMLResponse

    ''' <summary>
    ''' GetNextCardNumber exchanges dedicated GetNextCardNumberRequest and GetNextCardNumberResponse
    ''' types, so the card-number result is defined by that response type.
    ''' </summary>
    <WebMethod(MessageName:="GetNextCardNumber")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetNextCardNumber", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetNextCardNumber(ByVal GetNextCardNumberRequest As GetNextCardNumberRequest) As GetNextCardNumberResponse

    ''' <summary>
    ''' SetMembershipActivated returns LoyaltyResponse, the same as PointsTransaction below.
    ''' </summary>
    <WebMethod(MessageName:="SetMembershipActivated")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/SetMembershipActivated", ParameterStyle:=SoapParameterStyle.Bare)>
    Function SetMembershipActivated(ByVal SetMembershipActivatedRequest As SetMembershipActivatedRequest) As LoyaltyResponse

    ''' <summary>
    ''' PointsTransaction is a two-way call, unlike the one-way Subs above, so the caller gets a
    ''' LoyaltyResponse back and sees any fault.
    ''' </summary>
    <WebMethod(MessageName:="PointsTransaction")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/PointsTransaction", ParameterStyle:=SoapParameterStyle.Bare)>
    Function PointsTransaction(ByVal PointsTransactionRequest As PointsTransactionRequest) As LoyaltyResponse


    ''' <summary>
    ''' The parameter and the type share the name SetMemberToActivateOnCompleteRequest, so the body
    ''' element matches the type name here.
    ''' </summary>
    <WebMethod(MessageName:="SetMemberToActivateOnComplete")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/SetMemberToActivateOnComplete", ParameterStyle:=SoapParameterStyle.Bare)>
    Function SetMemberToActivateOnComplete(ByVal SetMemberToActivateOnCompleteRequest As SetMemberToActivateOnCompleteRequest) As SetMemberToActivateOnCompleteResponse

    ''' <summary>
    ''' GetWebAccountActivationCode and ActivateWebAccount are separate request-response operations,
    ''' each with its own request and response types.
    ''' </summary>
    <WebMethod(MessageName:="GetWebAccountActivationCode")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetWebAccountActivationCode", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetWebAccountActivationCode(ByVal GetWebAccountActivationCodeRequest As GetWebAccountActivationCodeRequest) As GetWebAccountActivationCodeResponse

    ''' <summary>
    ''' The body element is ActivateWebAccountRequest, the parameter name, which here matches its
    ''' type name.
    ''' </summary>
    <WebMethod(MessageName:="ActivateWebAccount")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/ActivateWebAccount", ParameterStyle:=SoapParameterStyle.Bare)>
    Function ActivateWebAccount(ByVal ActivateWebAccountRequest As ActivateWebAccountRequest) As ActivateWebAccountResponse

    ''' <summary>
    ''' SetEmailChangeForVerification and VerifyEmailChange are separate operations with their own
    ''' message types, so the email change is spread across two calls.
    ''' </summary>
    <WebMethod(MessageName:="SetEmailChangeForVerification")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/SetEmailChangeForVerification", ParameterStyle:=SoapParameterStyle.Bare)>
    Function SetEmailChangeForVerification(ByVal SetEmailChangeForVerificationRequest As SetEmailChangeForVerificationRequest) As SetEmailChangeForVerificationResponse

    ''' <summary>
    ''' As with the other two-way operations, a failure reaches the caller as a SOAP fault or
    ''' through the returned VerifyEmailChangeResponse.
    ''' </summary>
    <WebMethod(MessageName:="VerifyEmailChange")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/VerifyEmailChange", ParameterStyle:=SoapParameterStyle.Bare)>
    Function VerifyEmailChange(ByVal VerifyEmailChangeRequest As VerifyEmailChangeRequest) As VerifyEmailChangeResponse


    ''' <summary>
    ''' The parameter is named GetMemberTransactionHistoryRequest while its type is
    ''' MemberTransactionHistoryRequest, and under bare style the body element uses the parameter
    ''' name.
    ''' </summary>
    <WebMethod(MessageName:="GetMemberTransactionHistory")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetMemberTransactionHistory", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetMemberTransactionHistory(ByVal GetMemberTransactionHistoryRequest As MemberTransactionHistoryRequest) As MemberTransactionHistoryResponse

    'CR29802 / 5.16 / Adding TrackUserActivity infrastructure
    <WebMethod(MessageName:="TrackUserActivity")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/TrackUserActivity", ParameterStyle:=SoapParameterStyle.Bare)>
    Function TrackUserActivity(ByVal TrackUserActivityRequest As DrataLin.ServiceContracts.Loyalty.TrackUserActivityRequest) As DrataLin.ServiceContracts.Loyalty.TrackUserActivityResponse

    'CR30584 / 5.16 / Rating film - submit a rating to viCINEMA for a Film 
    <WebMethod(MessageName:="SubmitCustomerFilmRating")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/SubmitCustomerFilmRating", ParameterStyle:=SoapParameterStyle.Bare)>
    Function SubmitCustomerFilmRating(ByVal SubmitFilmRatingRequest As DrataLin.ServiceContracts.Loyalty.CustomerRatings.SubmitFilmRatingRequest) As DrataLin.ServiceContracts.Loyalty.CustomerRatings.SubmitFilmRatingResponse

    'CR30585 / 5.16 / Rating film trailer - submit a rating to viCINEMA for a Film trailer
    <WebMethod(MessageName:="SubmitCustomerFilmTrailerRating")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/SubmitCustomerFilmTrailerRating", ParameterStyle:=SoapParameterStyle.Bare)>
    Function SubmitCustomerFilmTrailerRating(ByVal SubmitFilmTrailerRatingRequest As DrataLin.ServiceContracts.Loyalty.CustomerRatings.SubmitFilmTrailerRatingRequest) As DrataLin.ServiceContracts.Loyalty.CustomerRatings.SubmitFilmTrailerRatingResponse

    'CR30706 / 5.16 / Cinema Experience Rating 
    <WebMethod(MessageName:="SubmitCustomerExperienceRating")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/SubmitCustomerExperienceRating", ParameterStyle:=SoapParameterStyle.Bare)>
    Function SubmitCustomerExperienceRating(ByVal SubmitExperienceRatingRequest As DrataLin.ServiceContracts.Loyalty.CustomerRatings.SubmitExperienceRatingRequest) As DrataLin.ServiceContracts.Loyalty.CustomerRatings.SubmitExperienceRatingResponse

    'CR30584 / 5.16 / Rating film - get film ratings for a particular customer
    <WebMethod(MessageName:="GetCustomerRatings")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetCustomerRatings", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetCustomerRatings(ByVal GetRatingsRequest As DrataLin.ServiceContracts.Loyalty.CustomerRatings.GetRatingsRequest) As DrataLin.ServiceContracts.Loyalty.CustomerRatings.GetRatingsResponse

    'CR 30706 : Get Cinema Experience Rating for a particular Customer
    <WebMethod(MessageName:="GetCustomerExperienceRatings")>
    <SoapDocumentMethod(Action:="http://cinema-services.example/services/DrataLin.ServiceContracts/1/GetCustomerExperienceRatings", ParameterStyle:=SoapParameterStyle.Bare)>
    Function GetCustomerExperienceRatings(ByVal request As DrataLin.ServiceContracts.Loyalty.CustomerRatings.GetExperienceRatingsRequest) As DrataLin.ServiceContracts.Loyalty.CustomerRatings.GetExperienceRatingsResponse

End Interface
