/*
 * Forwards each loyalty operation to a remote REST service. Every method appends its own fixed
 * route to the base URI given at construction, hands the request object to the shared JSON web
 * client, and returns that client's typed result unchanged. Only the two injected dependencies are
 * kept, so calls are independent and nothing here enforces an order between them. Routes are
 * joined by plain string concatenation, so the base URI must end with a slash for the paths to
 * land where intended.
 */
using System;
using DrataLin.ServiceContracts;
using DrataLin.ServiceContracts.Loyalty;
using DrataLin.ServiceContracts.Loyalty.CustomerRatings;
using Calrevel.Web;

namespace Calrevel.Connect.DrataLin.ServiceProxy.Loyalty
{
    public class LoyaltyService : IRESTLoyalty
    {
        /// <summary>
        /// Base address prefixed to every route through its AbsoluteUri. With a base ending in
        /// 'loyalty/', 'member/create' becomes 'loyalty/member/create'; a base ending in 'loyalty'
        /// would give 'loyaltymember/create'.
        /// </summary>
        private readonly Uri _loyaltySvcUri;
        /// <summary>
        /// Used by every method: it receives the full URL and the request and returns the typed
        /// response, so transport and error behaviour come from this client rather than this class.
        /// </summary>
        private readonly IJsonWebClient _jsonWebClient;

        /// <summary>
        /// Neither argument is checked. A null URI shows up only on the first call, as a
        /// NullReferenceException when AbsoluteUri is read, and a null client fails the same way at
        /// first use.
        /// </summary>
        public LoyaltyService(Uri loyaltySvcUri, IJsonWebClient jsonWebClient)
        {
            _loyaltySvcUri = loyaltySvcUri;
            _jsonWebClient = jsonWebClient;
        }

        public ActivateWebAccountResponse ActivateWebAccount(ActivateWebAccountRequest request)
        {
            // Each method follows this shape: one fixed route, the request passed through as
            // given, and the client's result returned as is, with no validation or mapping here.
            return _jsonWebClient.MakeServiceRequest<ActivateWebAccountResponse>(_loyaltySvcUri.AbsoluteUri + "member/activatewebaccount", request);
        }

        public CompletePasswordResetResponse CompletePasswordReset(CompletePasswordResetRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<CompletePasswordResetResponse>(_loyaltySvcUri.AbsoluteUri + "member/completepasswordreset", request);
        }

        public Response CreateMember(LoyaltyRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<Response>(_loyaltySvcUri.AbsoluteUri + "member/create", request);
        }

        public MemberDeleteResponse DeleteMember(MemberDeleteRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<MemberDeleteResponse>(_loyaltySvcUri.AbsoluteUri + "member/delete", request);
        }

        public GetExperienceRatingsResponse GetCustomerExperienceRatings(GetExperienceRatingsRequest request)
        {
            // Experience ratings sit one level below the general 'member/customerratings' route
            // used by GetCustomerRatings. The experience, film and film trailer submissions each
            // add a further '/submit' segment.
            return _jsonWebClient.MakeServiceRequest<GetExperienceRatingsResponse>(_loyaltySvcUri.AbsoluteUri + "member/customerratings/experience", request);
        }

        public GetRatingsResponse GetCustomerRatings(GetRatingsRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<GetRatingsResponse>(_loyaltySvcUri.AbsoluteUri + "member/customerratings", request);
        }

        public GetManualRewardResponse GetManualReward(GetManualRewardRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<GetManualRewardResponse>(_loyaltySvcUri.AbsoluteUri + "member/manualrewards/get", request);
        }

        public GetManualRewardsForMemberResponse GetManualRewardsForMember(GetManualRewardsForMemberRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<GetManualRewardsForMemberResponse>(_loyaltySvcUri.AbsoluteUri + "member/manualrewards/list", request);
        }

        public LoyaltyResponse GetMember(GetMemberRequest request)
        {
            // Uses the bare 'member' route, which is the parent of most other routes in this
            // class.
            return _jsonWebClient.MakeServiceRequest<LoyaltyResponse>(_loyaltySvcUri.AbsoluteUri + "member", request);
        }

        public GetMemberIdResponse GetMemberId(GetMemberIdRequest request)
        {
            // Unlike most routes, this one and 'nextcard' sit directly under the base URI rather
            // than under 'member/'.
            return _jsonWebClient.MakeServiceRequest<GetMemberIdResponse>(_loyaltySvcUri.AbsoluteUri + "Id", request);
        }

        public GetMemberItemListResponse GetMemberItemList(GetMemberItemListRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<GetMemberItemListResponse>(_loyaltySvcUri.AbsoluteUri + "member/items", request);
        }

        public GetMemberMessageListResponse GetMemberMessageList(GetMemberMessageListRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<GetMemberMessageListResponse>(_loyaltySvcUri.AbsoluteUri + "member/messages", request);
        }

        public MemberTransactionHistoryResponse GetMemberTransactionHistory(MemberTransactionHistoryRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<MemberTransactionHistoryResponse>(_loyaltySvcUri.AbsoluteUri + "member/transactions", request);
        }

        public GetNextCardNumberResponse GetNextCardNumber(GetNextCardNumberRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<GetNextCardNumberResponse>(_loyaltySvcUri.AbsoluteUri + "nextcard", request);
        }

        public GetWebAccountActivationCodeResponse GetWebAccountActivationCode(GetWebAccountActivationCodeRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<GetWebAccountActivationCodeResponse>(_loyaltySvcUri.AbsoluteUri + "member/webaccountactivationcode", request);
        }

        public InitiatePasswordResetResponse InitiatePasswordReset(InitiatePasswordResetRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<InitiatePasswordResetResponse>(_loyaltySvcUri.AbsoluteUri + "member/initiatepasswordreset", request);
        }

        /// <summary>
        /// Takes the base Request type rather than a dedicated request class, so any object of that
        /// type or derived from it is accepted.
        /// </summary>
        public Response LogOffMember(Request request)
        {
            return _jsonWebClient.MakeServiceRequest<Response>(_loyaltySvcUri.AbsoluteUri + "member/logoff", request);
        }

        public MarkMessageAsReadResponse MarkMessageAsRead(MarkMessageAsReadRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<MarkMessageAsReadResponse>(_loyaltySvcUri.AbsoluteUri + "member/messages/markasread", request);
        }

        public Response MessageResponse(MessageResponseRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<Response>(_loyaltySvcUri.AbsoluteUri + "member/messages/respond", request);
        }

        /// <summary>
        /// The route is the singular 'member/transaction', which is distinct from the plural
        /// 'member/transactions' used for history. It returns the same LoyaltyResponse type as
        /// GetMember and SetMembershipActivated.
        /// </summary>
        public LoyaltyResponse PointsTransaction(PointsTransactionRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<LoyaltyResponse>(_loyaltySvcUri.AbsoluteUri + "member/transaction", request);
        }

        public PurchaseManualRewardResponse PurchaseManualReward(PurchaseManualRewardRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<PurchaseManualRewardResponse>(_loyaltySvcUri.AbsoluteUri + "member/manualrewards/purchase", request);
        }

        public MemberReplaceCardResponse ReplaceCard(MemberReplaceCardRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<MemberReplaceCardResponse>(_loyaltySvcUri.AbsoluteUri + "member/replacecard", request);
        }

        public SendLoyaltyActivationCodeResponse SendLoyaltyActivationCode(SendLoyaltyActivationCodeRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<SendLoyaltyActivationCodeResponse>(_loyaltySvcUri.AbsoluteUri + "member/sendactivationcode", request);
        }

        public Response SendMovieFeedback(SendMovieFeedbackRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<Response>(_loyaltySvcUri.AbsoluteUri + "member/sendmoviefeedback", request);
        }

        public SendUsernameReminderResponse SendUsernameReminder(SendUsernameReminderRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<SendUsernameReminderResponse>(_loyaltySvcUri.AbsoluteUri + "member/sendusernamereminder", request);
        }

        public SetEmailChangeForVerificationResponse SetEmailChangeForVerification(SetEmailChangeForVerificationRequest request)
        {
            // Email change uses two routes, 'member/emailchange' here and
            // 'member/verifyemailchange' in VerifyEmailChange. This class does not link the two
            // calls.
            return _jsonWebClient.MakeServiceRequest<SetEmailChangeForVerificationResponse>(_loyaltySvcUri.AbsoluteUri + "member/emailchange", request);
        }

        public SetMemberToActivateOnCompleteResponse SetMemberToActivateOnComplete(SetMemberToActivateOnCompleteRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<SetMemberToActivateOnCompleteResponse>(_loyaltySvcUri.AbsoluteUri + "member/activateoncomplete", request);
        }

        public LoyaltyResponse SetMembershipActivated(SetMembershipActivatedRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<LoyaltyResponse>(_loyaltySvcUri.AbsoluteUri + "member/activate", request);
        }

        /// <summary>
        /// 'member/signout' is a separate route from the 'member/logoff' used by LogOffMember, and
        /// it has its own request and response types.
        /// </summary>
        public SignOutMemberResponse SignOutMember(SignOutMemberRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<SignOutMemberResponse>(_loyaltySvcUri.AbsoluteUri + "member/signout", request);
        }

        public void ResetMemberExpiry(Request resetMemberExpiryRequest)
        {
            // The reply is read as a string and discarded, so the caller learns nothing of the
            // outcome beyond any exception the client raises.
            _jsonWebClient.MakeServiceRequest<string>(_loyaltySvcUri.AbsoluteUri + "member/resetsessionexpiry", resetMemberExpiryRequest);
        }

        public SubmitExperienceRatingResponse SubmitCustomerExperienceRating(SubmitExperienceRatingRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<SubmitExperienceRatingResponse>(_loyaltySvcUri.AbsoluteUri + "member/customerratings/experience/submit", request);
        }

        public SubmitFilmRatingResponse SubmitCustomerFilmRating(SubmitFilmRatingRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<SubmitFilmRatingResponse>(_loyaltySvcUri.AbsoluteUri + "member/customerratings/film/submit", request);
        }

        public SubmitFilmTrailerRatingResponse SubmitCustomerFilmTrailerRating(SubmitFilmTrailerRatingRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<SubmitFilmTrailerRatingResponse>(_loyaltySvcUri.AbsoluteUri + "member/customerratings/filmtrailer/submit", request);
        }

        public TrackUserActivityResponse TrackUserActivity(TrackUserActivityRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<TrackUserActivityResponse>(_loyaltySvcUri.AbsoluteUri + "member/activity/add", request);
        }

        public LoyaltyXMLResponse TransferMember(TransferMemberRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<LoyaltyXMLResponse>(_loyaltySvcUri.AbsoluteUri + "member/transfer", request);
        }

        public Response UpdateMember(UpdateMemberRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<Response>(_loyaltySvcUri.AbsoluteUri + "member/update", request);
        }

        public ValidateMemberResponse ValidateMember(ValidateMemberRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<ValidateMemberResponse>(_loyaltySvcUri.AbsoluteUri + "member/validate", request);
        }

        public ValidatePasswordResetCodeResponse ValidatePasswordResetCode(ValidatePasswordResetCodeRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<ValidatePasswordResetCodeResponse>(_loyaltySvcUri.AbsoluteUri + "member/validatepasswordresetcode", request);
        }

        public VerifyEmailChangeResponse VerifyEmailChange(VerifyEmailChangeRequest request)
        {
            return _jsonWebClient.MakeServiceRequest<VerifyEmailChangeResponse>(_loyaltySvcUri.AbsoluteUri + "member/verifyemailchange", request);
        }

        public VerifyNewMembershipDetailsResponse VerifyNewMembershipDetails(VerifyNewMembershipDetailsRequest request)
        {
            // The mixed-case segment is used exactly as written, because no casing is normalised
            // before the URL is built.
            return _jsonWebClient.MakeServiceRequest<VerifyNewMembershipDetailsResponse>(_loyaltySvcUri.AbsoluteUri + "member/VerifyNewMembershipDetails", request);
        }
    }
}
