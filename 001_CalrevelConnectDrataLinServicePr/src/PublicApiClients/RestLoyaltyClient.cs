/*
 * Wraps the loyalty service's member endpoints for password reset, username reminders, activation
 * codes, manual rewards and sign-out. Every public method follows the same sequence: resolve an
 * endpoint path against the base URI, map the caller's request into a fresh service-contract
 * request with AutoMapper, stamp the client identifiers onto it, send it through the JSON web
 * client, and map the reply back into the caller's response type. Four methods also copy the
 * current user's alternate-language flag onto the request before it is sent.
 */
using System;
using AutoMapper;
using Calrevel.Connect.Services;
using Calrevel.Connect.Services.Requests.LoyaltyAccount;
using Calrevel.Connect.Services.Requests.LoyaltyMemberActivation;
using Calrevel.Connect.Services.Requests.LoyaltyMemberPasswordReset;
using Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder;
using Calrevel.Connect.Services.Requests.LoyaltyRewards;
using Calrevel.Connect.Services.Responses.LoyaltyMemberActivation;
using Calrevel.Connect.Services.Responses.LoyaltyMemberPasswordReset;
using Calrevel.Connect.Services.Responses.LoyaltyMemberUsernameReminder;
using Calrevel.Connect.Services.Responses.LoyaltyRewards;
using Calrevel.Web;

namespace Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients
{
    public class RestLoyaltyClient
    {
        private readonly Uri _restLoyaltyServiceUri;
        private readonly IJsonWebClient _jsonWebClient;
        /// <summary>
        /// Supplies the client id and class that MapClientIdentifiers writes onto every outgoing
        /// request.
        /// </summary>
        private readonly IClientApplicationIdentifiers _clientApplicationIdentifiers;
        /// <summary>
        /// Queried inside each call rather than at construction, so each request reflects the
        /// language context current at that moment.
        /// </summary>
        private readonly IUserLanguageService _userLanguageService;

        /// <summary>
        /// Stores the dependencies without checks, so a null argument only surfaces when a method
        /// first uses it.
        /// </summary>
        public RestLoyaltyClient(Uri restLoyaltyServiceUri, IJsonWebClient jsonWebClient, IClientApplicationIdentifiers clientApplicationIdentifiers, IUserLanguageService userLanguageService)
        {
            _clientApplicationIdentifiers = clientApplicationIdentifiers;
            _userLanguageService = userLanguageService;
            _restLoyaltyServiceUri = restLoyaltyServiceUri;
            _jsonWebClient = jsonWebClient;
        }

        public InitiatePasswordResetResponse InitiatePasswordReset(InitiatePasswordResetRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/initiatepasswordreset");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyMemberPasswordReset.InitiatePasswordResetRequest, global::DrataLin.ServiceContracts.InitiatePasswordResetRequest>(request, new global::DrataLin.ServiceContracts.InitiatePasswordResetRequest());
            // Runs after the map, so the injected identifiers replace whatever the mapping wrote
            // into OptionalClientId and OptionalClientClass.
            MapClientIdentifiers(serviceRequest);

            // Set after mapping because the map fills a new request. EmailData must be non-null at
            // this point or this line throws NullReferenceException.
            serviceRequest.EmailData.IsAltLang = _userLanguageService.GetUserLanguageContext().IsAlternateLanguage;

            // No result code is checked here, unlike in SignOutMember, so a failure code in the
            // reply does not throw.
            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.InitiatePasswordResetResponse>(apiUri.ToString(), serviceRequest);
            return Mapper.Map<global::DrataLin.ServiceContracts.InitiatePasswordResetResponse, InitiatePasswordResetResponse>(response, new InitiatePasswordResetResponse());
        }

        /// <summary>
        /// Follows the shared sequence without touching the language flag; the request is mapped,
        /// stamped and sent as is.
        /// </summary>
        public ValidatePasswordResetCodeResponse ValidatePasswordResetCode(ValidatePasswordResetCodeRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/validatepasswordresetcode");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyMemberPasswordReset.ValidatePasswordResetCodeRequest, global::DrataLin.ServiceContracts.ValidatePasswordResetCodeRequest>(request, new global::DrataLin.ServiceContracts.ValidatePasswordResetCodeRequest());
            MapClientIdentifiers(serviceRequest);

            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.ValidatePasswordResetCodeResponse>(apiUri.ToString(), serviceRequest);
            return Mapper.Map<global::DrataLin.ServiceContracts.ValidatePasswordResetCodeResponse, ValidatePasswordResetCodeResponse>(response, new ValidatePasswordResetCodeResponse());
        }

        /// <summary>
        /// Sends the completion request through member/completepasswordreset with identifiers
        /// stamped and no language flag.
        /// </summary>
        public CompletePasswordResetResponse CompletePasswordReset(CompletePasswordResetRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/completepasswordreset");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyMemberPasswordReset.CompletePasswordResetRequest, global::DrataLin.ServiceContracts.CompletePasswordResetRequest>(request, new global::DrataLin.ServiceContracts.CompletePasswordResetRequest());
            MapClientIdentifiers(serviceRequest);

            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.CompletePasswordResetResponse>(apiUri.ToString(), serviceRequest);
            return Mapper.Map<global::DrataLin.ServiceContracts.CompletePasswordResetResponse, CompletePasswordResetResponse>(response, new CompletePasswordResetResponse());
        }

        /// <summary>
        /// Lists manual rewards via member/manualrewards/list. The request and response contracts
        /// come from the Loyalty sub-namespace of the service contracts rather than its root.
        /// </summary>
        public GetManualRewardsForMemberResponse GetManualRewardsForMember(GetManualRewardsForMemberRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/manualrewards/list");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyRewards.GetManualRewardsForMemberRequest, global::DrataLin.ServiceContracts.Loyalty.GetManualRewardsForMemberRequest>(request, new global::DrataLin.ServiceContracts.Loyalty.GetManualRewardsForMemberRequest());
            MapClientIdentifiers(serviceRequest);

            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.Loyalty.GetManualRewardsForMemberResponse>(apiUri.ToString(), serviceRequest);
            return Mapper.Map<global::DrataLin.ServiceContracts.Loyalty.GetManualRewardsForMemberResponse, GetManualRewardsForMemberResponse>(response, new GetManualRewardsForMemberResponse());
        }

        /// <summary>
        /// Fetches one manual reward through member/manualrewards/get, using the same contract
        /// namespace as the list call.
        /// </summary>
        public GetManualRewardResponse GetManualReward(GetManualRewardRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/manualrewards/get");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyRewards.GetManualRewardRequest, global::DrataLin.ServiceContracts.Loyalty.GetManualRewardRequest>(request, new global::DrataLin.ServiceContracts.Loyalty.GetManualRewardRequest());
            MapClientIdentifiers(serviceRequest);

            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.Loyalty.GetManualRewardResponse>(apiUri.ToString(), serviceRequest);
            return Mapper.Map<global::DrataLin.ServiceContracts.Loyalty.GetManualRewardResponse, GetManualRewardResponse>(response, new GetManualRewardResponse());
        }

        /// <summary>
        /// Same sequence as GetManualReward plus the alternate-language flag on EmailData, which
        /// must likewise be non-null after mapping.
        /// </summary>
        public PurchaseManualRewardResponse PurchaseManualReward(PurchaseManualRewardRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/manualrewards/purchase");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyRewards.PurchaseManualRewardRequest, global::DrataLin.ServiceContracts.Loyalty.PurchaseManualRewardRequest>(request, new global::DrataLin.ServiceContracts.Loyalty.PurchaseManualRewardRequest());
            MapClientIdentifiers(serviceRequest);

            serviceRequest.EmailData.IsAltLang = _userLanguageService.GetUserLanguageContext().IsAlternateLanguage;

            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.Loyalty.PurchaseManualRewardResponse>(apiUri.ToString(), serviceRequest);
            return Mapper.Map<global::DrataLin.ServiceContracts.Loyalty.PurchaseManualRewardResponse, PurchaseManualRewardResponse>(response, new PurchaseManualRewardResponse());
        }

        /// <summary>
        /// Unlike the password-reset and purchase requests, this contract carries IsAltLang
        /// directly rather than inside EmailData, so no nested object has to exist.
        /// </summary>
        public SendUsernameReminderResponse SendUsernameReminder(SendUsernameReminderRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/sendusernamereminder");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyMemberUsernameReminder.SendUsernameReminderRequest, global::DrataLin.ServiceContracts.SendUsernameReminderRequest>(request, new global::DrataLin.ServiceContracts.SendUsernameReminderRequest());
            MapClientIdentifiers(serviceRequest);

            serviceRequest.IsAltLang = _userLanguageService.GetUserLanguageContext().IsAlternateLanguage;

            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.SendUsernameReminderResponse>(apiUri.ToString(), serviceRequest);
            return Mapper.Map<global::DrataLin.ServiceContracts.SendUsernameReminderResponse, SendUsernameReminderResponse>(response, new SendUsernameReminderResponse());
        }

        /// <summary>
        /// Sends through member/sendactivationcode with the flag set on the request itself, as in
        /// SendUsernameReminder.
        /// </summary>
        public SendLoyaltyActivationCodeResponse SendLoyaltyActivationCode(SendLoyaltyActivationCodeRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/sendactivationcode");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyMemberActivation.SendLoyaltyActivationCodeRequest, global::DrataLin.ServiceContracts.SendLoyaltyActivationCodeRequest>(request, new global::DrataLin.ServiceContracts.SendLoyaltyActivationCodeRequest());
            MapClientIdentifiers(serviceRequest);

            serviceRequest.IsAltLang = _userLanguageService.GetUserLanguageContext().IsAlternateLanguage;

            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.SendLoyaltyActivationCodeResponse>(apiUri.ToString(), serviceRequest);
            return Mapper.Map<global::DrataLin.ServiceContracts.SendLoyaltyActivationCodeResponse, SendLoyaltyActivationCodeResponse>(response, new SendLoyaltyActivationCodeResponse());
        }

        /// <summary>
        /// Returns nothing: the reply is not mapped back, and only its ResponseCode is checked.
        /// </summary>
        public void SignOutMember(LoyaltySignOutRequest request)
        {
            var apiUri = new Uri(_restLoyaltyServiceUri, "member/signout");
            var serviceRequest = Mapper.Map<Connect.Services.Requests.LoyaltyAccount.LoyaltySignOutRequest, global::DrataLin.ServiceContracts.Loyalty.SignOutMemberRequest>(request, new global::DrataLin.ServiceContracts.Loyalty.SignOutMemberRequest());
            MapClientIdentifiers(serviceRequest);

            var response = _jsonWebClient.MakeServiceRequest<global::DrataLin.ServiceContracts.Loyalty.SignOutMemberResponse>(apiUri.ToString(), serviceRequest);
            // Any code other than OK throws a plain Exception with a fixed message, so the
            // service's code and details are not carried to the caller.
            if (response.ResponseCode != global::DrataLin.ServiceContracts.ResponseCodes.OK)
                throw new Exception("Failed to sign-out of loyalty, check server log for error");
        }

        /// <summary>
        /// Takes the shared ClientRequest base type, which lets one helper stamp every request
        /// contract used in this class. It overwrites both fields unconditionally, including with
        /// null if the identifiers return null.
        /// </summary>
        private void MapClientIdentifiers(global::DrataLin.ServiceContracts.ClientRequest clientRequest)
        {
            clientRequest.OptionalClientId = _clientApplicationIdentifiers.ClientId;
            clientRequest.OptionalClientClass = _clientApplicationIdentifiers.ClientClass;
        }
    }

}
