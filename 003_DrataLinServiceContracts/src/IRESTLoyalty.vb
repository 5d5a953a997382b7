' Declares the WCF web contract for the loyalty member service. Each operation is an HTTP POST
' whose body is bound directly to one request object, and each answers in JSON. Calls are
' dispatched by a literal UriTemplate relative to the endpoint's base address. Most routes sit
' under "member/" and cover card and membership handling, points and items, password reset, email
' change, web account activation, messages, manual rewards and customer ratings. The multi-step
' flows are separate calls with nothing in the contract tying one step to the next: initiate,
' validate and complete a password reset, or set an email change and then verify it. Changing a
' template changes the address clients must call.
Imports DrataLin.DataTypes
Imports System
Imports System.ServiceModel
Imports System.ServiceModel.Web
Imports DrataLin.ServiceContracts.Loyalty
Imports DrataLin.ServiceContracts.Data

''' <summary>
''' Interface for the Loyalty service
''' </summary>
<ServiceContract([Namespace]:="http://ticketing.example/services/DrataLin.ServiceContracts/1")> _
Public Interface IRESTLoyalty

    ''' <summary>
    ''' Retrieves the member id associated with the card number provided
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="Id", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetMemberId(ByVal request As GetMemberIdRequest) As GetMemberIdResponse

    ''' <summary>
    ''' Validates a membership
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/validate", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function ValidateMember(ByVal request As ValidateMemberRequest) As ValidateMemberResponse

    ''' <summary>
    ''' Verifies the details of a new membership
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/VerifyNewMembershipDetails", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function VerifyNewMembershipDetails(ByVal request As VerifyNewMembershipDetailsRequest) As VerifyNewMembershipDetailsResponse


    ''' <summary>
    ''' Replace the card of the member.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/replacecard", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function ReplaceCard(ByVal request As MemberReplaceCardRequest) As MemberReplaceCardResponse

    ''' <summary>
    ''' Transfers the member.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/transfer", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function TransferMember(ByVal request As TransferMemberRequest) As LoyaltyXMLResponse

    ''' <summary>
    ''' Gets the next card number
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="nextcard", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetNextCardNumber(ByVal request As GetNextCardNumberRequest) As GetNextCardNumberResponse

    ''' <summary>
    ''' Activates the membership.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/activate", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function SetMembershipActivated(ByVal request As SetMembershipActivatedRequest) As LoyaltyResponse

    ''' <summary>
    ''' Performs a points transaction for the member.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/transaction", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function PointsTransaction(ByVal request As PointsTransactionRequest) As LoyaltyResponse

    ''' <summary>
    ''' Get Items
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/items", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetMemberItemList(ByVal request As GetMemberItemListRequest) As GetMemberItemListResponse


    ''' <summary>
    ''' Sets the card to be activated when the order is completed
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/activateoncomplete", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function SetMemberToActivateOnComplete(ByVal SetMemberToActivateOnCompleteRequest As SetMemberToActivateOnCompleteRequest) As SetMemberToActivateOnCompleteResponse

    ''' <summary>
    ''' Gets the member and sets the member on the session.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetMember(ByVal GetMemberRequest As GetMemberRequest) As LoyaltyResponse

    ''' <summary>
    ''' Returns the general Response type rather than an operation-specific one, so callers get only
    ''' what Response carries. A change to Response reshapes the JSON of every operation here that
    ''' returns it: CreateMember, LogOffMember, MessageResponse, SendMovieFeedback and, in the
    ''' ticketing contract, CancelOrder.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/update", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function UpdateMember(ByVal UpdateMemberRequest As UpdateMemberRequest) As Response

    ''' <summary>
    ''' The body binds to LoyaltyRequest rather than a type named for the operation, so anything
    ''' creation needs must be present on LoyaltyRequest. With Bare body style the posted body is
    ''' that object itself, not wrapped in an element named after the parameter.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/create", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function CreateMember(ByVal CreateMemberRequest As LoyaltyRequest) As Response

    ''' <summary>
    ''' Gets an account activation code
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/webaccountactivationcode", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetWebAccountActivationCode(ByVal GetWebAccountActivationCodeRequest As GetWebAccountActivationCodeRequest) As GetWebAccountActivationCodeResponse

    ''' <summary>
    ''' Activates a web account
    ''' </summary>
    <WebInvoke(UriTemplate:="member/activatewebaccount", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function ActivateWebAccount(ByVal ActivateWebAccountRequest As ActivateWebAccountRequest) As ActivateWebAccountResponse

    ''' <summary>
    ''' Sends a Loyalty Activation Request
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/sendactivationcode", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function SendLoyaltyActivationCode(ByVal SendLoyaltyActivationCodeRequest As SendLoyaltyActivationCodeRequest) As SendLoyaltyActivationCodeResponse

    ''' <summary>
    ''' Initiates the member password reset process.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/initiatepasswordreset", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function InitiatePasswordReset(ByVal InitiatePasswordResetRequest As InitiatePasswordResetRequest) As InitiatePasswordResetResponse

    ''' <summary>
    ''' Validates the member password reset code
    ''' </summary>
    <WebInvoke(UriTemplate:="member/validatepasswordresetcode", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function ValidatePasswordResetCode(ByVal ValidatePasswordResetRequest As ValidatePasswordResetCodeRequest) As ValidatePasswordResetCodeResponse

    ''' <summary>
    ''' Completes the password reset using the reset code
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/completepasswordreset", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function CompletePasswordReset(ByVal CompletePasswordResetRequest As CompletePasswordResetRequest) As CompletePasswordResetResponse


    ''' <summary>
    ''' Sends a username reminder
    ''' </summary>
    <WebInvoke(UriTemplate:="member/sendusernamereminder", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function SendUsernameReminder(ByVal SendUsernameReminderRequest As SendUsernameReminderRequest) As SendUsernameReminderResponse

    ''' <summary>
    ''' log-off the current member.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/logoff", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function LogOffMember(ByVal LogOffMemberRequest As Request) As Response

    ''' <summary>
    ''' Deletes a member
    ''' </summary>
    <WebInvoke(UriTemplate:="member/delete", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function DeleteMember(ByVal DeleteMemberRequest As MemberDeleteRequest) As MemberDeleteResponse

    ''' <summary>
    ''' Served at member/transactions, one letter away from PointsTransaction's member/transaction.
    ''' Template literals match whole segments, so the two never shadow each other, but any rename
    ''' must keep them distinct.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/transactions", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetMemberTransactionHistory(ByVal request As MemberTransactionHistoryRequest) As MemberTransactionHistoryResponse

    ''' <summary>
    ''' MessageResponse and MarkMessageAsRead extend this path with one more segment. WCF treats
    ''' those as separate templates, so this list route does not absorb their requests.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/messages", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function GetMemberMessageList(ByVal request As GetMemberMessageListRequest) As GetMemberMessageListResponse

    ''' <summary>
    ''' Sets the email change parameters so that it can be verified
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/emailchange", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function SetEmailChangeForVerification(ByVal request As SetEmailChangeForVerificationRequest) As SetEmailChangeForVerificationResponse

    ''' <summary>
    ''' Verifies the email change
    ''' </summary>
    <WebInvoke(UriTemplate:="member/verifyemailchange", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function VerifyEmailChange(ByVal request As VerifyEmailChangeRequest) As VerifyEmailChangeResponse

    ''' <summary>
    ''' Returns only the general Response, so no result beyond what Response carries reaches the
    ''' caller from this call.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/messages/respond", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function MessageResponse(ByVal request As MessageResponseRequest) As Response

    ''' <summary>
    ''' Marks a message as read
    ''' </summary>
    <WebInvoke(UriTemplate:="member/messages/markasread", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function MarkMessageAsRead(ByVal request As MarkMessageAsReadRequest) As MarkMessageAsReadResponse

    ''' <summary>
    ''' Like MessageResponse, returns only the general Response. The single request object is the
    ''' whole body, so every feedback field must live on SendMovieFeedbackRequest.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/sendmoviefeedback", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function SendMovieFeedback(ByVal request As SendMovieFeedbackRequest) As Response

    ''' <summary>
    ''' First of three routes under member/manualrewards: list, get and purchase. Each has its own
    ''' request and response pair, so their shapes can change independently.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/manualrewards/list", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetManualRewardsForMember(ByVal request As GetManualRewardsForMemberRequest) As GetManualRewardsForMemberResponse

    ''' <summary>
    ''' The template has no variables, so whatever identifies the reward must arrive inside
    ''' GetManualRewardRequest in the body.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/manualrewards/get", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetManualReward(ByVal request As GetManualRewardRequest) As GetManualRewardResponse

    ''' <summary>
    ''' A POST like every route in this contract, so the HTTP method does not distinguish this
    ''' purchase from the list and get routes beside it.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/manualrewards/purchase", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function PurchaseManualReward(ByVal request As PurchaseManualRewardRequest) As PurchaseManualRewardResponse

    ''' <summary>
    ''' Separate from LogOffMember at member/logoff, which uses the general Request and Response.
    ''' This operation has its own request and response types on its own route.
    ''' </summary>
    <WebInvoke(UriTemplate:="member/signout", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    <OperationContract()> _
    Function SignOutMember(ByVal memberRequest As SignOutMemberRequest) As SignOutMemberResponse

    ''' <summary>
    ''' Allows a member to extend their session
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/resetsessionexpiry", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Sub ResetMemberExpiry(ByVal resetMemberExpiryRequest As Request)

    ''' <summary>
    ''' Like every operation in this contract it has exactly one parameter, which Bare body style
    ''' requires. Adding inputs therefore means extending TrackUserActivityRequest, not the
    ''' signature.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/activity/add", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function TrackUserActivity(ByVal request As TrackUserActivityRequest) As TrackUserActivityResponse

    ''' <summary>
    ''' The rating types are qualified by CustomerRatings and resolved through this file's imports.
    ''' Three submit routes end in /submit under member/customerratings: film, film trailer and
    ''' experience.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/customerratings/film/submit", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function SubmitCustomerFilmRating(ByVal request As CustomerRatings.SubmitFilmRatingRequest) As CustomerRatings.SubmitFilmRatingResponse

    ''' <summary>
    ''' The segment filmtrailer is distinct from film, so this route and the film submit route
    ''' cannot collide.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/customerratings/filmtrailer/submit", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function SubmitCustomerFilmTrailerRating(ByVal request As CustomerRatings.SubmitFilmTrailerRatingRequest) As CustomerRatings.SubmitFilmTrailerRatingResponse

    ''' <summary>
    ''' GetCustomerExperienceRatings reads from member/customerratings/experience, which is this
    ''' route minus its final /submit segment.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/customerratings/experience/submit", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function SubmitCustomerExperienceRating(ByVal SubmitExperienceRatingRequest As CustomerRatings.SubmitExperienceRatingRequest) As CustomerRatings.SubmitExperienceRatingResponse

    ''' <summary>
    ''' Uses the common prefix of all rating routes. Templates match whole paths, so a POST to a
    ''' longer path such as member/customerratings/experience reaches its own operation, not this
    ''' one.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/customerratings", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetCustomerRatings(ByVal request As CustomerRatings.GetRatingsRequest) As CustomerRatings.GetRatingsResponse

    ''' <summary>
    ''' Each rating read and write in this contract uses its own request and response pair from
    ''' CustomerRatings, so this read's shape is independent of the experience submit.
    ''' </summary>
    <OperationContract()> _
    <WebInvoke(UriTemplate:="member/customerratings/experience", Method:="POST", BodyStyle:=WebMessageBodyStyle.Bare, ResponseFormat:=WebMessageFormat.Json)> _
    Function GetCustomerExperienceRatings(ByVal request As CustomerRatings.GetExperienceRatingsRequest) As CustomerRatings.GetExperienceRatingsResponse
End Interface
