/*
 * Acts as a REST client for a remote loyalty service, covering member sign-in, profile changes,
 * web-account activation, email-change verification, transaction, item and message lists, and
 * movie feedback. Each public method builds a request object from the contract namespace and posts
 * it through IJsonWebClient.MakeServiceRequest to an endpoint made by appending a RestLoyaltyUri
 * path to the base service URI. It then turns the response's result code into this application's
 * result types. The class keeps no mutable state, only readonly injected dependencies.
 * UpdateMember, CreateMember, GetMember and GetMemberClubs all read the member back through
 * GetMemberInternal. Failure handling differs by method: some throw, some go through
 * Assert.Condition, some return false.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Globalization;

using Calrevel.Connect.Services;
using Calrevel.Connect.Loyalty;
using Calrevel.Connect.Services.Responses.LoyaltyService;
using Calrevel.Connect.Services.Requests.LoyaltyEmailChange;
using Calrevel.Connect.Services.Responses.LoyaltyEmailChange;
using Calrevel.Web;
using Calrevel.Web.Utilities;
using Calrevel.Web.Repository;

using Calrevel.Loyalty.Interpreter;

using LoyaltyContract = global::DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class RestLoyaltyService : IRestLoyaltyService, ILoyaltyMemberClubService
    {
        /// <summary>
        /// Base address of the loyalty service that every RestLoyaltyUri path is appended to.
        /// </summary>
        private readonly Uri _loyaltySvcUri;
        private readonly IJsonWebClient _jsonWebClient;
        /// <summary>
        /// Read by Validate to decide whether the supplied username is sent as a login name or as
        /// an email address.
        /// </summary>
        private readonly IConfigurationService _configurationService;
        /// <summary>
        /// Supplies the client id and client class sent with member validation.
        /// </summary>
        private readonly IClientApplicationIdentifiers _clientApplicationIdentifiers;
        /// <summary>
        /// Source of all clubs, which GetMemberClubs filters down to the member's own.
        /// </summary>
        private readonly IGetAllRepository<Club> _clubRepository;
        /// <summary>
        /// Consulted only by InitiateEmailChangeRequest to flag the alternate language in the
        /// verification email data.
        /// </summary>
        private readonly IUserLanguageService _userLanguageService;
        /// <summary>
        /// Records missing session expiries and failed movie feedback calls.
        /// </summary>
        private readonly ILogger _logger;

        /// <summary>
        /// represents loyalty service Uris in rest
        /// </summary>
        private static class RestLoyaltyUri
        {
            /// <summary>
            /// Relative paths with no leading slash, so they append directly after the base URI's
            /// trailing slash.
            /// </summary>
            public const string ValidateMember = "member/validate";
            public const string GetMember = "member";
            public const string UpdateMember = "member/update";
            public const string CreateMember = "member/create";
            public const string DeleteMember = "member/delete";
            public const string LogOffMember = "member/logoff";
            public const string ActivateOnComplete = "member/activateoncomplete";
            public const string GetWebAccountActivationCode = "member/webaccountactivationcode";
            public const string ActivateWebAccount = "member/activatewebaccount";
            public const string SetEmailChangeForVerification = "member/emailchange";
            public const string VerifyEmailChange = "member/verifyemailchange";
            public const string GetMemberTransactionHistory = "member/transactions";
            public const string GetMemberItemList = "member/items";
            public const string GetMemberMessageList = "member/messages";
            public const string RespondToMessage = "member/messages/respond";
            public const string SendMovieFeedback = "member/sendmoviefeedback";
        }

        /// <summary>
        /// Stores the dependencies as given; nothing is validated here, so a null argument only
        /// fails when a method first uses it.
        /// </summary>
        public RestLoyaltyService(Uri loyaltySvcUri, IJsonWebClient jsonWebClient, IConfigurationService configurationService,
            IClientApplicationIdentifiers clientApplicationIdentifiers, IGetAllRepository<Club> clubRepository,
            IUserLanguageService userLanguageService, ILogger logger)
        {
            _loyaltySvcUri = loyaltySvcUri;
            _jsonWebClient = jsonWebClient;
            _configurationService = configurationService;
            _clientApplicationIdentifiers = clientApplicationIdentifiers;
            _clubRepository = clubRepository;
            _userLanguageService = userLanguageService;
            _logger = logger;
        }

		/// <summary>
		/// Signs a member in. Bad parameters throw ArgumentException and a null response throws. OK
		/// fills in the member, the activation flag and the expiry. Not-found or wrong-password
		/// returns Success false with InvalidUserNameOrPassword set. Any other code returns the
		/// result with none of these properties set here.
		/// </summary>
		public LoyaltyValidateResult Validate(LoyaltyValidateParameters parameters)
		{
            if(!parameters.ValidateParameters())
                throw new ArgumentException("Invalid parameters supplied to Validate.");

            var useEmailSignIn = _configurationService.LoyaltySignInUsingEmail;
            var request = new LoyaltyContract.ValidateMemberRequest()
            {
                UserSessionId = parameters.UserSessionId,
                MemberLogin = useEmailSignIn ? null : parameters.Username,
                MemberEmail = useEmailSignIn ? parameters.Username : null,
                MemberPassword = parameters.MemberPassword,
                MemberCardNumber = parameters.MemberCardNumber,
                MemberId = parameters.MemberId,
                ClubId = parameters.ClubId,
                ReturnMember = true,
                OptionalClientId = _clientApplicationIdentifiers.ClientId,
                OptionalClientClass = _clientApplicationIdentifiers.ClientClass,
                //Advance booking is now always loaded
				IncludeAdvanceBooking = true,
            };

            var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.ValidateMember;

            var validateMemberResponse = _jsonWebClient.MakeServiceRequest<LoyaltyContract.ValidateMemberResponse>(endpoint, request);

            // A null response means the transport produced nothing, which is treated as an error
            // and thrown below rather than reported as a failed sign-in.
            if(validateMemberResponse != null)
            {
                var validateResult = new LoyaltyValidateResult();

                if (validateMemberResponse.Result == LoyaltyContract.ResultCode.OK)
                {
                    validateResult.Success = true;
                    validateResult.LoyaltyMember = LoyaltyContract.WcMemberTypeAdapter.SVCMemberToWCMember(
                        validateMemberResponse.LoyaltyMember);
                    validateResult.IsWebAccountActivated = validateMemberResponse.IsWebAccountActivated;
                    // The expiry can be null; it is passed through unchanged, so callers must
                    // handle a missing value.
                    validateResult.LoyaltyMemberSessionExpiry = validateMemberResponse.LoyaltyMember.LoyaltySessionExpiry;

					// This branch only logs; the result still carries the null expiry.
					if (!validateMemberResponse.LoyaltyMember.LoyaltySessionExpiry.HasValue)
					{
						_logger.LogMessage("Loyalty Session Expiry returned from WCWS Loyalty Validate Member is null. Falling back to forms auth default 30 minutes.");
					}
                }

                // Both codes set the same flag, so callers cannot tell an unknown member from a
                // wrong password.
                if (validateMemberResponse.Result == LoyaltyContract.ResultCode.MEMBERNOTFOUND ||
                    validateMemberResponse.Result == LoyaltyContract.ResultCode.MEMBERPASSWORDINVALID)
				{
					validateResult.Success = false;
					validateResult.InvalidUserNameOrPassword = true;
				}

                return validateResult;
            }

            // call did not produce a response due to an error
            throw new Exception("An unexpected error has occurred calling loyalty validate member");
        }

        /// <summary>
        /// Checks only that the session id is non-blank, then delegates to GetMemberInternal for
        /// the request and mapping.
        /// </summary>
        public LoyaltyResult GetMember(string userSessionId)
        {
            Assert.Condition(!string.IsNullOrWhiteSpace(userSessionId),
                "A valid user session id must be supplied");

            return GetMemberInternal(userSessionId);
        }

        /// <summary>
        /// Saves the member's changes with preferences included. The response is read only for its
        /// result code, and on success the stored member is read back.
        /// </summary>
        public UpdateMemberResult UpdateMember(string userSessionId, LoyaltyMember loyaltyMember)
        {
            Assert.Condition(!string.IsNullOrWhiteSpace(userSessionId), "userSessionId cannot be empty");
            Assert.NotNull(loyaltyMember, "The member to update cannot be null");

            var request = new LoyaltyContract.UpdateMemberRequest()
                              {
                                  LoyaltyMember = LoyaltyContract.WcMemberTypeAdapter.WCMemberToSvcMember(loyaltyMember, false),
                                  UserSessionId = userSessionId,
                                  UpdatePreferences = true
                              };

            var uri = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.UpdateMember;

            var updateResult = _jsonWebClient.MakeServiceRequest<LoyaltyContract.Response>(uri, request);

            // Both flags come from the same single result code, so at most one of them is true.
            var updateMemberResult = new UpdateMemberResult()
            {
                Success = updateResult.Result == LoyaltyContract.ResultCode.OK,
                UsernameAlreadyExists = updateResult.Result == LoyaltyContract.ResultCode.MEMBERUSERNAMEALREADYEXISTS
            };

            if (updateMemberResult.Success)
            {
                // The update response is used only for its result code, so the saved member and
                // its session expiry come from a second get-member round trip.
                var refreshMemberResult = GetMemberInternal(userSessionId);
                updateMemberResult.LoyaltyMember = refreshMemberResult.LoyaltyMember;
                updateMemberResult.LoyaltyMemberSessionExpiry = refreshMemberResult.LoyaltyMemberSessionExpiry;
            }
            return updateMemberResult;
        }

        /// <summary>
        /// Creates a member and maps the result code into three mutually exclusive flags; on
        /// success the new member is read back with the same session id.
        /// </summary>
        public CreateMemberResult CreateMember(string userSessionId, LoyaltyMember loyaltyMember)
        {
            Assert.Condition(!string.IsNullOrWhiteSpace(userSessionId), "userSessionId cannot be empty");

            var request = new LoyaltyContract.LoyaltyRequest()
                              {
                                  LoyaltyMember = LoyaltyContract.WcMemberTypeAdapter.WCMemberToSvcMember(loyaltyMember, false),
                                  UserSessionId = userSessionId
                              };

            var uri = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.CreateMember;

            var createResult = _jsonWebClient.MakeServiceRequest<LoyaltyContract.LoyaltyResponse>(uri, request);

            var createMemberResult = new CreateMemberResult()
            {
                Success = createResult.Result == LoyaltyContract.ResultCode.OK,
                UsernameAlreadyExists = createResult.Result == LoyaltyContract.ResultCode.MEMBERUSERNAMEALREADYEXISTS,
                MemberAlreadyExists = createResult.Result == LoyaltyContract.ResultCode.LOYALTYMEMBERALREADYEXISTS
            };

            if (createMemberResult.Success)
            {
                // Only the create response's result code is read, so the member and expiry come
                // from a fresh get-member call.
                var refreshMemberResult = GetMemberInternal(userSessionId);
                createMemberResult.LoyaltyMember = refreshMemberResult.LoyaltyMember;
                createMemberResult.LoyaltyMemberSessionExpiry = refreshMemberResult.LoyaltyMemberSessionExpiry;
            }
            return createMemberResult;
        }

        /// <summary>
        /// Unlike CreateMember, this makes no argument checks and no read-back; the returned flags
        /// come only from the result code.
        /// </summary>
        public SetMemberToActiveOnOrderCompleteResult SetMemberToActivateOnOrderComplete(string userSessionId, LoyaltyMember loyaltyMember)
        {
            var request = new LoyaltyContract.LoyaltyRequest()
                              {
                                  LoyaltyMember = LoyaltyContract.WcMemberTypeAdapter.WCMemberToSvcMember(loyaltyMember, false),
                                  UserSessionId = userSessionId
                              };

            var uri = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.ActivateOnComplete;

            var result = _jsonWebClient.MakeServiceRequest<LoyaltyContract.Response>(uri, request);

            var activateOnOrderResult = new SetMemberToActiveOnOrderCompleteResult()
            {
                Success = result.Result == LoyaltyContract.ResultCode.OK,
                UsernameAlreadyExists = result.Result == LoyaltyContract.ResultCode.MEMBERUSERNAMEALREADYEXISTS,
                MemberAlreadyExists = result.Result == LoyaltyContract.ResultCode.LOYALTYMEMBERALREADYEXISTS
            };
            return activateOnOrderResult;
        }

        /// <summary>
        /// Returns the clubs the session's member belongs to and, through the out parameter, the
        /// member's primary club id, which is null when no member comes back.
        /// </summary>
        public IEnumerable<Club> GetMemberClubs(ILoyaltyMemberContext loyaltyMemberContext, out string currentClubId)
        {
            Assert.NotNull(loyaltyMemberContext, "loyaltyMemberContext cannot be null");
            Assert.Condition(!string.IsNullOrWhiteSpace(loyaltyMemberContext.UserSessionId), "A valid user session id must be supplied");

            var memberResult = GetMemberInternal(loyaltyMemberContext.UserSessionId);

            // A set removes duplicates: memberships in clubs A and B with primary club B give {A,
            // B}.
            HashSet<string> memberClubs = new HashSet<string>();

            if (memberResult.LoyaltyMember != null)
            {
                if (memberResult.LoyaltyMember.Memberships != null)
                    memberClubs.UnionWith(memberResult.LoyaltyMember.Memberships.Select(m => m.ClubId));

                // The primary club is added even when the member has no membership list, so a
                // found member always yields at least that club id.
                memberClubs.Add(memberResult.LoyaltyMember.ClubID);
                currentClubId = memberResult.LoyaltyMember.ClubID;
            }
            else
            {
                currentClubId = null;
            }

            // The whole repository is loaded into a list, and the filter over it runs lazily when
            // the caller enumerates. With no member the set is empty and nothing matches.
            return _clubRepository.GetAll().ToList().Where(c => memberClubs.Contains(c.ID));
        }

        /// <summary>
        /// Deletes the member with the supplied member id
        /// </summary>
        public bool DeleteMember(string userSessionId, string memberId)
        {
            var request = new LoyaltyContract.MemberDeleteRequest()
            {
                MemberId = memberId,
                OptionalUserSessionId = userSessionId
            };

            var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.DeleteMember;

            var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.Response>(endpoint, request);

            return response.Result == LoyaltyContract.ResultCode.OK;
        }

        /// <summary>
        /// Ends the member's loyalty session; true only when the service answers OK.
        /// </summary>
        public bool LogOff(string userSessionId)
        {
            var request = new LoyaltyContract.Request()
            {
                UserSessionId = userSessionId
            };

            var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.LogOffMember;

            var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.Response>(endpoint, request);

            return response.Result == LoyaltyContract.ResultCode.OK;
        }

        /// <summary>
        /// Gets the web account activation code for the supplied member id
        /// </summary>
        public string GetWebAccountActivationCode(string memberId)
        {
            var request = new LoyaltyContract.GetWebAccountActivationCodeRequest()
            {
                MemberId = memberId,
                CreateIfNotFound = true
            };

            var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.GetWebAccountActivationCode;

            var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.GetWebAccountActivationCodeResponse>(endpoint, request);

            // These activation and email-change responses use ResponseCodes on a ResultCode
            // property, not the ResultCode enum on Result used elsewhere.
            if (response.ResultCode != LoyaltyContract.ResponseCodes.OK)
                throw new Exception("Failed to retrieve activation code");

            return response.ActivationCode;
        }

        /// <summary>
        /// Activates a web account using the supplied activation code
        /// </summary>
        public bool ActivateWebAccount(string memberId, string activationCode)
        {
            var request = new LoyaltyContract.ActivateWebAccountRequest()
            {
                MemberId = memberId,
                ActivationCode = activationCode
            };

            var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.ActivateWebAccount;

            var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.ActivateWebAccountResponse>(endpoint, request);

            return response.ResultCode == LoyaltyContract.ResponseCodes.OK;
        }

        /// <summary>
        /// Asks the service to record a pending email change and return a verification code. Email
        /// data is attached only when the caller supplied some.
        /// </summary>
        public InitiateLoyaltyEmailChangeResponse InitiateEmailChangeRequest(InitiateLoyaltyEmailChangeRequest request)
        {
            var contract = new LoyaltyContract.SetEmailChangeForVerificationRequest
            {
                MemberId = request.MembershipId,
                NewEmail = request.NewEmailAddress,
            };

            if (request.EmailData != null)
            {
                contract.EmailData = new global::DrataLin.DataTypes.LoyaltyEmailChangeEmailData
                {
                    // The alternate-language flag comes from the current user's language service,
                    // not from the incoming request.
                    IsAltLang = _userLanguageService.IsAltLang(),
                    VerificationUrlFormat = request.EmailData.VerificationUrlFormat
                };
            }
            
            var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.SetEmailChangeForVerification;

            var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.SetEmailChangeForVerificationResponse>(endpoint, contract);

            // Any non-OK result throws here, so the Success computed below is always true when a
            // response is returned.
            if (response.ResultCode != LoyaltyContract.ResponseCodes.OK)
            {
                throw new Exception("Error generating activation code.");
            }

            return new InitiateLoyaltyEmailChangeResponse
            {
                Success = response.ResultCode == LoyaltyContract.ResponseCodes.OK,
                VerificationCode = response.VerificationCode
            };
        }

        /// <summary>
        /// Confirms a pending email change; true only when the service accepts the code for this
        /// member.
        /// </summary>
        public bool VerifyEmailChange(string memberId, string verificationCode)
        {
            var request = new LoyaltyContract.VerifyEmailChangeRequest
            {
                MemberId = memberId,
                VerificationCode = verificationCode
            };

            var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.VerifyEmailChange;

            var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.VerifyEmailChangeResponse>(endpoint, request);

            return response.ResultCode == LoyaltyContract.ResponseCodes.OK;
        }

		/// <summary>
		/// Fetches up to 50 transactions for roughly the last month and maps them into application
		/// objects.
		/// </summary>
		public IEnumerable<MemberTransaction> GetMemberTransactionHistory(string userSessionId)
		{
            Assert.Condition(!string.IsNullOrWhiteSpace(userSessionId), "A valid user session id must be supplied");

            var now = DateTime.Now;
            var tomorrow = now.AddDays(1);
            // AddMonths clamps the day: on 31 March the start becomes the last day of February.
            var aMonthAgo = now.AddMonths(-1);

            // Local calendar dates are cut to midnight and relabelled UTC with no conversion. At
            // 10:00 local on 15 March the window runs from 15 February 00:00 to 16 March 00:00, so
            // the whole of today is included.
            var dateFrom = DateTime.SpecifyKind(new DateTime(aMonthAgo.Year, aMonthAgo.Month, aMonthAgo.Day), DateTimeKind.Utc);
            var dateTo = DateTime.SpecifyKind(new DateTime(tomorrow.Year, tomorrow.Month, tomorrow.Day), DateTimeKind.Utc);

			LoyaltyContract.MemberTransactionHistoryRequest request = new LoyaltyContract.MemberTransactionHistoryRequest
			{
				UserSessionId = userSessionId,
				MaxResults = 50,
				DateFrom = dateFrom,
				DateTo = dateTo
			};

			var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.GetMemberTransactionHistory;

			var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.MemberTransactionHistoryResponse>(endpoint, request);

			// A non-OK result is reported through Assert.Condition, with the endpoint and result
			// code in the message.
			Assert.Condition(response.Result == LoyaltyContract.ResultCode.OK, string.Format("Invalid result code returned from service. Uri: {0}, ResultCode: {1}", endpoint, response.Result));

			// The projection is deferred and runs only when the caller enumerates. Nullable cinema
			// and transaction ids become invariant-culture strings, or null when absent.
			return response.MemberTransactions.Select(t => new MemberTransaction
			{
				BoxOfficeValue = t.BoxOfficeValue,
				CinemaName = t.CinemaName,
				CinemaNameAlt = t.CinemaNameAlt,
				ConcessionsValue = t.ConcessionsValue,
				ItemName = t.ItemName,
				MovieCode = t.MovieCode,
				MovieName = t.MovieName,
				MovieNameAlt = t.MovieNameAlt,
				PointsEarned = t.PointsEarned,
				PointsRedeemed = t.PointsRedeemed,
				BalanceTypeId = t.BalanceTypeId,
				BalanceTypeName = t.BalanceTypeName,
				SessionTime = t.SessionTime,
				TransactionDate = t.TransactionDate,
				TransactionId = t.TransactionId,
				TransactionLineItem = t.TransactionLineItem,
				CinemaId = t.CinemaId != null ? t.CinemaId.Value.ToString(CultureInfo.InvariantCulture) : null,
				CalrevelTransNumber = t.CalrevelTransactionId != null ? t.CalrevelTransactionId.Value.ToString(CultureInfo.InvariantCulture) : null
			});
		}

		/// <summary>
		/// Loads every kind of item for the member in one call and returns them as a single
		/// sequence.
		/// </summary>
		public IEnumerable<LoyaltyItem> GetMemberItemList(string userSessionId)
		{
			Assert.Condition(!string.IsNullOrWhiteSpace(userSessionId), "A valid user session id must be supplied");

			// load all items of interest including 
			// previous states of selections from the last order's selection
			var request = new LoyaltyContract.GetMemberItemListRequest
			{
				UserSessionId = userSessionId,
				GetTicketTypes = true,
				SupressSelectedSessionDateTimeFilter = true,
				GetConcessions = true,
				GetAdvanceBookings = true,
				GetAdvanceSeatingRecognitions = true,
				GetDiscounts = true
			};

			// Built from the Uri's string form rather than AbsoluteUri, with the same
			// trailing-slash requirement.
			var endpoint = _loyaltySvcUri + RestLoyaltyUri.GetMemberItemList;

			var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.GetMemberItemListResponse>(endpoint, request);

			Assert.Condition(response.Result == LoyaltyContract.ResultCode.OK, string.Format("Invalid result code returned from service. Uri: {0}, ResultCode: {1}", endpoint, response.Result));

			// Any null list from the service becomes an empty one inside MapToLoyaltyBaseItems, so
			// the concatenation below never meets a null.
			var ticketTypes = MapToLoyaltyBaseItems<TicketType>(response.TicketTypeList);
			var concessions = MapToLoyaltyBaseItems<Concession>(response.ConcessionList);
			var advanceBookings = MapToLoyaltyBaseItems<AdvanceBooking>(response.AdvanceBookingList);
			var advanceSeating = MapToLoyaltyBaseItems<AdvanceSeating>(response.AdvanceSeatingList);
			var discounts = MapToLoyaltyBaseItems<Discount>(response.DiscountList);

			// Output order is fixed: ticket types, concessions, advance bookings, advance seating,
			// then discounts.
			return ticketTypes.Concat(concessions).Concat(advanceBookings).Concat(advanceSeating).Concat(discounts);
		}

		/// <summary>
		/// The type argument picks which concrete item class each contract item becomes; ToList
		/// runs the mapping now rather than when the caller enumerates.
		/// </summary>
		private static IEnumerable<LoyaltyItem> MapToLoyaltyBaseItems<TLoyaltyItem>(IEnumerable<global::DrataLin.DataTypes.LoyaltyItem> contractLoyaltyItems)
			where TLoyaltyItem : LoyaltyItem, new()
		{
			if (contractLoyaltyItems == null)
				contractLoyaltyItems = new global::DrataLin.DataTypes.LoyaltyItem[0];

			return contractLoyaltyItems.Select(i => new TLoyaltyItem
			{
				CalrevelID = i.CalrevelID,
				RecognitionID = i.RecognitionID,
				SequenceNumber = i.SequenceNumber,
				LatestDateAvail = i.LatestDateAvail,
				IsManuallySelected = i.IsManuallySelected,
				Name = i.Name,
				NameAlt = i.NameAlt
			}).ToList();
		}

		/// <summary>
		/// Lists the member's messages after the same non-blank session and OK-result checks used
		/// by the other list methods.
		/// </summary>
		public IEnumerable<LoyaltyMessage> GetMemberMessageList(string userSessionId)
		{
			Assert.Condition(!string.IsNullOrWhiteSpace(userSessionId), "A valid user session id must be supplied");

			var request = new LoyaltyContract.GetMemberMessageListRequest
			{
				UserSessionId = userSessionId
			};

			var endpoint = _loyaltySvcUri + RestLoyaltyUri.GetMemberMessageList;

			var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.GetMemberMessageListResponse>(endpoint, request);

			Assert.Condition(response.Result == LoyaltyContract.ResultCode.OK, string.Format("Invalid result code returned from service. Uri: {0}, ResultCode: {1}", endpoint, response.Result));

			// int.Parse uses the current culture and throws on a non-numeric id. Because Select is
			// deferred, that happens when the caller enumerates, not inside this method.
			return response.MessageList.Select(m => new LoyaltyMessage
			{
				MessageId = int.Parse(m.MessageId),
				MessageSubject = m.MessageSubject,
				MessageSubjectAlt = m.MessageSubjectAlt,
				MessageText = m.MessageText,
				MessageTextAlt = m.MessageTextAlt,
				RecognitionId = m.RecognitionId,
				ResponseDataType = m.ResponseDataType,
				ResponseOptionList = m.ResponseOptionList,
				ResponseRequired = m.ResponseRequired
			});
		}

		/// <summary>
		/// Sends a member's reply to a message or recognition and reports success only on an OK
		/// result.
		/// </summary>
		public LoyaltyResult RespondToMessage(string userSessionId, int? recognitionId, int? messageId, string messageData)
		{
			Assert.Condition(!string.IsNullOrWhiteSpace(userSessionId), "A valid user session id must be supplied");
			// At least one id must be a positive value: a null messageId with recognitionId 7
			// passes, while both null or both 0 fail.
			Assert.Condition((messageId > 0 && messageId != null) || (recognitionId > 0 && recognitionId != null), "A message id or recognition id must be set");

			var request = new LoyaltyContract.MessageResponseRequest
			{
				UserSessionId = userSessionId,
				RecognitionId = recognitionId,
				MessageId = messageId,
				MessageData = messageData
			};

			var endpoint = _loyaltySvcUri + RestLoyaltyUri.RespondToMessage;
			var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.Response>(endpoint, request);

			var result = new LoyaltyResult { Success = false };

			// A null response counts as failure and is not thrown, unlike in Validate.
			if (response != null && response.Result == LoyaltyContract.ResultCode.OK)
				result.Success = true;

			return result;
		}

        /// <summary>
        /// Records a rating, a like or a tweet for a movie; the assertions require a session id, a
        /// movie id and at least one of the three kinds of feedback.
        /// </summary>
        public LoyaltyResult SendMovieFeedback(string userSessionId, string movieId, int? movieRating, bool facebookLike, bool twitterTweet)
        {
            Assert.Condition(!string.IsNullOrEmpty(userSessionId), "A valid user session id must be supplied");
            Assert.Condition(!string.IsNullOrEmpty(movieId), "A movie id must be supplied");
            Assert.Condition(facebookLike || twitterTweet || movieRating.HasValue, "No movie feedback was supplied");

            var request = new LoyaltyContract.SendMovieFeedbackRequest
            {
                UserSessionId = userSessionId,
                MovieId = movieId,
                MovieRating = movieRating,
                FacebookLiked = facebookLike,
                Tweeted = twitterTweet
            };

            var endpoint = _loyaltySvcUri + RestLoyaltyUri.SendMovieFeedback;
            var response = _jsonWebClient.MakeServiceRequest<LoyaltyContract.Response>(endpoint, request);

            // Starts as success and flips to failure, with a log entry, on a null response or any
            // non-OK code.
            var result = new LoyaltyResult { Success = true };

            if (response == null || response.Result != LoyaltyContract.ResultCode.OK)
            {
                _logger.LogMessage("An error occured attempting to send movie feedback to loyalty.");
                result.Success = false;
            }

            return result;
        }

        /// <summary>
        /// Shared read of the session's member, used by GetMember, UpdateMember, CreateMember and
        /// GetMemberClubs. The response itself is not null-checked before use.
        /// </summary>
        private LoyaltyResult GetMemberInternal(string userSessionId)
        {
            var request = new LoyaltyContract.GetMemberRequest()
            {
                UserSessionId = userSessionId
            };

            var endpoint = _loyaltySvcUri.AbsoluteUri + RestLoyaltyUri.GetMember;

            var getMemberResponse = _jsonWebClient.MakeServiceRequest<LoyaltyContract.LoyaltyResponse>(endpoint, request);

			// Logs when no member came back as well as when the expiry is missing; both cases
			// reuse the same message.
			if (getMemberResponse.LoyaltyMember == null || !getMemberResponse.LoyaltyMember.LoyaltySessionExpiry.HasValue)
			{
				_logger.LogMessage("Loyalty Session Expiry returned from WCWS Loyalty Get Member is null. Falling back to forms auth default 30 minutes.");
			}

            var loyaltyResult = new LoyaltyResult();

            // Success is set only when a member is present; otherwise the result keeps its default
            // values and carries no member.
            if(getMemberResponse.LoyaltyMember != null)
            {
                loyaltyResult.LoyaltyMember = LoyaltyContract.WcMemberTypeAdapter.SVCMemberToWCMember(
                    getMemberResponse.LoyaltyMember);

                loyaltyResult.LoyaltyMemberSessionExpiry = getMemberResponse.LoyaltyMember.LoyaltySessionExpiry;
                loyaltyResult.Success = true;
            }

            return loyaltyResult;
        }
    }
}
