/*
 * Drives loyalty membership activation and renewal as zero-value orders in the current user
 * session. An Add…ConcessionItem method first puts a single membership item into the session's
 * order against the gift store cinema. The matching CompleteZeroValue… method then completes the
 * order with the member's contact details and reloads the member from the loyalty service. The add
 * and complete calls each take the session id from the user session service, so within one session
 * they pass the same id. SetMemberToActivateOnOrderComplete marks the member on the loyalty side
 * for that same session.
 */
using System;
using Calrevel.Connect.Loyalty.Services;
using Calrevel.Connect.Services;
using Calrevel.Loyalty.Interpreter;
using Calrevel.Web;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class RestLoyaltyMembershipOrderService : ILoyaltyMembershipOrderService
    {
        private readonly IUserSessionService _userSessionService;
        private readonly IRestTicketingService _restTicketingService;
        private readonly IRestLoyaltyService _restLoyaltyService;
        /// <summary>
        /// Source of the gift store whose cinema id every added concession uses.
        /// </summary>
        private readonly ICinemaService _cinemaService;
        private readonly IClientApplicationIdentifiers _clientApplicationIdentifiers;
        private readonly IUserLanguageService _userLanguageService;
        private readonly ILogger _logger;

        public RestLoyaltyMembershipOrderService(IUserSessionService userSessionService,
                                             IRestTicketingService restTicketingService,
                                             IRestLoyaltyService restLoyaltyService,
                                             ICinemaService cinemaService,
                                             IClientApplicationIdentifiers clientApplicationIdentifiers,
                                             IUserLanguageService userLanguageService,
                                             ILogger logger
                                           )
        {
            _userSessionService = userSessionService;
            _restTicketingService = restTicketingService;
            _restLoyaltyService = restLoyaltyService;
            _cinemaService = cinemaService;
            _clientApplicationIdentifiers = clientApplicationIdentifiers;
            _userLanguageService = userLanguageService;
            _logger = logger;
        }

        public void AddLoyaltyActivateConcessionItem(ConcessionItem activateConcessionItem)
        {
            var userSessionId = _userSessionService.GetUserSessionId();
            var giftStore = _cinemaService.GetGiftStore();

            // Exactly one item is added, flagged as a membership activation and identified only by
            // its id. Unlike the renewal item, it carries no head office code or recognition.
            var concessionToAdd = new global::DrataLin.DataTypes.Concession
            {
                Quantity = 1,
                ItemId = activateConcessionItem.Id,
                IsLoyaltyMembershipActivation = true
            };

            // The request targets the gift store's cinema, so GetGiftStore must return non-null or
            // reading ID throws.
            var addConcessionsRequest = new global::DrataLin.ServiceContracts.AddConcessionsRequest
            {
                UserSessionId = userSessionId,
                OptionalClientId = _clientApplicationIdentifiers.ClientId,
                CinemaId = giftStore.ID,
                Concessions = new[] { concessionToAdd }
            };

            _restTicketingService.AddConcessions(addConcessionsRequest);
        }

        public SetMemberToActivateOnOrderCompleteResult SetMemberToActivateOnOrderComplete(LoyaltyMember member)
        {
            var userSessionId = _userSessionService.GetUserSessionId();

            var response = _restLoyaltyService.SetMemberToActivateOnOrderComplete(userSessionId, member);
            // Uses AutoMapper's single-type-argument overload, which infers the source type from
            // the response object at runtime.
            return AutoMapper.Mapper.Map<SetMemberToActivateOnOrderCompleteResult>(response);
        }

        public LoyaltyAccountActivationResult CompleteZeroValueLoyaltyActivationOrder(LoyaltyMember member, string userLanguageIETFCode)
        {
            var userSessionId = _userSessionService.GetUserSessionId();
            try
            {
                // Home phone takes priority, and the mobile number is used only when HomePhone is
                // null, so an empty home phone is still sent.
                _restTicketingService.CompleteZeroValueOrder(
                    userSessionId
                    , member.FullName
                    , member.Email
                    , member.HomePhone ?? member.MobilePhone
                    , member.ZipCode
                    , _userLanguageService.IsAltLang()
                    , null
                    );
            }
            catch (Exception ex)
            {
                _logger.LogMessage("Unable to complete membership program sign up. Complete Order failed.", ex);
                try
                {
                    // Best-effort cancel of the session's order. Any failure here is swallowed so
                    // that the rethrow below reports the completion error.
                    _restTicketingService.CancelOrder(userSessionId);
                }
                catch
                {
                    //Ignore as we want to throw the original exception
                }
                // A bare throw keeps the original exception and its stack trace.
                throw;
            }

            // Member details are read back by session id after the order completes. A failed
            // lookup throws even though the order has already been completed.
            var getMemberResult = _restLoyaltyService.GetMember(userSessionId);
            if (!getMemberResult.Success)
            {
                throw new Exception("Unable to retrieve member details.");
            }

            var activateLoyaltyResult = new LoyaltyAccountActivationResult
            {
                LoyaltyMember = getMemberResult.LoyaltyMember
            };

            return activateLoyaltyResult;

        }

        public void AddLoyaltyRenewalConcessionItem(ConcessionItem renewalItem, LoyaltyItem renewalRecognition)
        {
            var giftStore = _cinemaService.GetGiftStore();
            var userSessionId = _userSessionService.GetUserSessionId();
            var clientId = _clientApplicationIdentifiers.ClientId;

            // Carries the recognition id and sequence number, which link the renewal item to the
            // member's renewal recognition, plus the head office item code.
            var concessionToAdd = new global::DrataLin.DataTypes.Concession
            {
                Quantity = 1,
                ItemId = renewalItem.Id,
                HeadOfficeItemCode = renewalItem.HeadOfficeItemCode,
                RecognitionId = renewalRecognition.RecognitionID,
                RecognitionSequenceNumber = renewalRecognition.SequenceNumber
            };

            var addConcessionsRequest = new global::DrataLin.ServiceContracts.AddConcessionsRequest
            {
                UserSessionId = userSessionId,
                OptionalClientId = clientId,
                CinemaId = giftStore.ID,
                Concessions = new[] { concessionToAdd }
            };

            _restTicketingService.AddConcessions(addConcessionsRequest);
        }

        public LoyaltyAccountRenewalResult CompleteZeroValueRenewalOrder(LoyaltyMember loyaltyMemberForRenewal, string userLanguageIETFCode)
        {
            var userSessionId = _userSessionService.GetUserSessionId();
            var altLang = _userLanguageService.IsAltLang();

            // There is no try/catch here: a failed completion propagates directly and, unlike the
            // activation path, no cancel of the order is attempted.
            _restTicketingService.CompleteZeroValueOrder(
                userSessionId
                , loyaltyMemberForRenewal.FullName
                , loyaltyMemberForRenewal.Email
                , loyaltyMemberForRenewal.HomePhone ?? loyaltyMemberForRenewal.MobilePhone
                , loyaltyMemberForRenewal.ZipCode
                , altLang
                , null
                );

            // Re-validates the member by club and member id rather than reading by session, and
            // throws if that fails. The completed order is not undone.
            var validateLoyaltyMemberResult = _restLoyaltyService.Validate(LoyaltyValidateParameters.FromMemberIdFactory(userSessionId, loyaltyMemberForRenewal.ClubID, loyaltyMemberForRenewal.MemberID));

            if (!validateLoyaltyMemberResult.Success)
            {
                throw new Exception("Unable to retrieve updated loyalty member details");
            }

            var renewAccountResult = new LoyaltyAccountRenewalResult
            {
                UpdatedLoyaltyMember = validateLoyaltyMemberResult.LoyaltyMember
            };

            return renewAccountResult;
        }
    }
}
