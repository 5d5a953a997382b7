/*
 * Exercises the loyalty proxy layer end to end against the in-process server that the "server"
 * collection fixture starts, with every service built over the fixture's base URI. Helpers mint a
 * fresh user session id, sign a member in or create one, and return that session so later calls
 * act for that member. The assertions depend on accounts and content already held in the server's
 * data file (ana, eve, ben, cara, membership 1003 and others), and on usernames that no other test
 * creates. RestLoyaltyService, RestLoyaltyClient and the lower-level REST proxy are all built on
 * the same loyalty/ URI, so a change made through one is visible through the others. A recording
 * client wraps the real JSON client to capture each outgoing request object.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Calrevel.Connect;
using Calrevel.Connect.DrataLin.ServiceProxy;
using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;
using Calrevel.Connect.Loyalty;
using Calrevel.Connect.Services;
using Calrevel.Connect.Services.InMemory;
using Calrevel.Connect.Services.Requests.LoyaltyAccount;
using Calrevel.Connect.Services.Requests.LoyaltyEmailChange;
using Calrevel.Connect.Services.Requests.LoyaltyMemberActivation;
using Calrevel.Connect.Services.Requests.LoyaltyMemberPasswordReset;
using Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder;
using Calrevel.Connect.Services.Requests.LoyaltyRewards;
using Calrevel.Loyalty.Interpreter;
using Calrevel.Web;
using Xunit;
using Contracts = DrataLin.ServiceContracts;
using DataTypes = DrataLin.DataTypes;
using Ratings = DrataLin.ServiceContracts.Loyalty.CustomerRatings;
using RestLoyaltyProxy = Calrevel.Connect.DrataLin.ServiceProxy.Loyalty.LoyaltyService;

namespace ServiceProxy.Tests
{
    // J11–J20 through the stand-in server, with the proxies created as the host creates them.
    [Collection("server")]
    public class LoyaltyJobTests
    {
        /// <summary>
        /// The fixture is shared by every test in the collection, so server state persists from
        /// test to test; that is why each test creates members under its own username (jo, kai,
        /// lou, ...) rather than reusing one.
        /// </summary>
        private readonly ServerFixture _server;
        /// <summary>
        /// xunit builds a new class instance for each test, so this client, and every field below,
        /// is fresh per test.
        /// </summary>
        private readonly JsonWebClient _client = new JsonWebClient();
        /// <summary>
        /// The client identifiers test asserts that these two values arrive on outgoing requests as
        /// OptionalClientId and OptionalClientClass.
        /// </summary>
        private readonly ClientApplicationIdentifiers _ids = new ClientApplicationIdentifiers("WEB-7", "WWW");
        /// <summary>
        /// One instance is shared by every service a test builds, so setting IsAlternateLanguage on
        /// it affects requests sent afterwards by any of them.
        /// </summary>
        private readonly UserLanguageService _language = new UserLanguageService();
        private readonly Logger _log = new Logger();

        public LoyaltyJobTests(ServerFixture server) => _server = server;

        private Uri LoyaltyUri => new Uri(_server.BaseUri, "loyalty/");

        /// <summary>
        /// Builds a new service on each call. emailSignIn controls whether Validate accepts an
        /// email address as the username; J12 relies on both settings. The club repository holds
        /// IDs 1, 2 and 3, which the member-clubs and Validate tests depend on. Passing a client
        /// substitutes it for the shared one.
        /// </summary>
        private RestLoyaltyService Loyalty(bool emailSignIn = false, IJsonWebClient client = null) => new RestLoyaltyService(LoyaltyUri, client ?? _client,
            new ConfigurationService { LoyaltySignInUsingEmail = emailSignIn }, _ids, new Repository<Club>(new Club { ID = "1" }, new Club { ID = "2" }, new Club { ID = "3" }), _language, _log);

        /// <summary>
        /// A lighter client with no configuration, clubs or log, used by the password reset,
        /// reminder, activation, reward and sign-out services.
        /// </summary>
        private RestLoyaltyClient Client(IJsonWebClient client = null) => new RestLoyaltyClient(LoyaltyUri, client ?? _client, _ids, _language);

        /// <summary>
        /// The order service is tied to the given session through UserSessionService and uses
        /// cinema "0002"; the failed-activation test adds concessions for that same cinema and
        /// session so they land on the same order.
        /// </summary>
        private RestLoyaltyMembershipOrderService Orders(string userSessionId) => new RestLoyaltyMembershipOrderService(new UserSessionService { SessionId = userSessionId },
            new RestTicketingService(new Uri(_server.BaseUri, "ticketing/"), _client), Loyalty(), new CinemaService(new Cinema { ID = "0002" }), _ids, _language, _log);

        /// <summary>
        /// The "N" format gives 32 hex digits without hyphens, so every call yields a distinct
        /// session with no member attached.
        /// </summary>
        private static string NewUserSession() => Guid.NewGuid().ToString("N");

        /// <summary>
        /// clubId defaults to null, so sign-in is not restricted to a club unless a test passes
        /// one.
        /// </summary>
        private static LoyaltyValidateParameters SignIn(string userSessionId, string username, string password, string clubId = null) =>
            new LoyaltyValidateParameters { UserSessionId = userSessionId, Username = username, MemberPassword = password, ClubId = clubId };

        /// <summary>
        /// Asserts the sign-in succeeds, so bad credentials in the data fail here instead of
        /// surfacing as a confusing later failure.
        /// </summary>
        private string SignedIn(string username, string password)
        {
            var userSessionId = NewUserSession();
            Assert.True(Loyalty().Validate(SignIn(userSessionId, username, password)).Success);
            return userSessionId;
        }

        private static LoyaltyMember NewMember(string username) =>
            new LoyaltyMember { UserName = username, Password = username + "-pw", Email = username + "@example.com", FirstName = username, FullName = username };

        /// <summary>
        /// Returns the session the member was created under, which is already signed in as that
        /// member, together with the created member carrying its server-assigned MemberID.
        /// </summary>
        private (string UserSessionId, LoyaltyMember Member) Created(string username)
        {
            var userSessionId = NewUserSession();
            var created = Loyalty().CreateMember(userSessionId, NewMember(username));
            Assert.True(created.Success);
            return (userSessionId, created.LoyaltyMember);
        }

        [Fact]
        public void J11_ConcessionAndDiscountRecognitionsOfTheSignedInMember()
        {
            // The recognition service finds the member through the session ana signed in under.
            var recognitions = new RestLoyaltyMemberRecogitionService(new UserSessionService { SessionId = SignedIn("ana", "harbour1") }, Loyalty());

            // The pairs are compared in order, so the server must return POP before SODA.
            Assert.Equal(new[] { ("POP", "11"), ("SODA", "12") }, recognitions.GetMemberConcessionRecognitions(null).Select(c => (c.CalrevelID, c.RecognitionID)));
            Assert.Equal("Ten percent off", recognitions.GetMemberDiscountRecognitions(null).Single().Name);
        }

        [Fact]
        public void J12_MemberAccountCreatedSignedInReadUpdatedAndDeleted()
        {
            var loyalty = Loyalty();
            var (userSessionId, member) = Created("jo");
            Assert.Equal(("jo", "Active"), (member.UserName, member.Status));
            // A second create with the same username must report UsernameAlreadyExists rather than
            // succeed.
            Assert.True(loyalty.CreateMember(NewUserSession(), NewMember("jo")).UsernameAlreadyExists);
            Assert.True(loyalty.SetMemberToActivateOnOrderComplete(NewUserSession(), new LoyaltyMember { UserName = "x", Email = "JO@example.com" }).MemberAlreadyExists);

            member.FirstName = "Joanna";
            var updated = loyalty.UpdateMember(userSessionId, member);
            Assert.Equal(("Joanna", member.MemberID), (updated.LoyaltyMember.FirstName, updated.LoyaltyMember.MemberID));
            // The update also refreshes the member session, whose expiry must lie in the future.
            Assert.True(updated.LoyaltyMemberSessionExpiry > DateTime.Now);
            Assert.True(loyalty.LogOff(userSessionId));
            // After LogOff the session carries no member, so GetMember fails.
            Assert.False(loyalty.GetMember(userSessionId).Success);

            // Signs in again by email on the same session id; the web account was never activated,
            // so IsWebAccountActivated is false.
            var byEmail = Loyalty(emailSignIn: true).Validate(SignIn(userSessionId, "jo@example.com", "jo-pw"));
            Assert.Equal(("Joanna", false), (byEmail.LoyaltyMember.FirstName, byEmail.IsWebAccountActivated));
            // With default configuration the email address is not accepted as a username.
            Assert.False(loyalty.Validate(SignIn(NewUserSession(), "jo@example.com", "jo-pw")).Success);
            // The email sign-in re-attached the member to userSessionId, so a default-configured
            // service can read it again.
            Assert.Equal(member.MemberID, loyalty.GetMember(userSessionId).LoyaltyMember.MemberID);

            Assert.True(loyalty.DeleteMember(userSessionId, member.MemberID));
            // Deleting the member also leaves the session without one.
            Assert.False(loyalty.GetMember(userSessionId).Success);
        }

        [Fact]
        public void J13_WebAccountActivatedWithItsCodeAndEmailChangedWhenVerified()
        {
            var loyalty = Loyalty();
            var (userSessionId, member) = Created("kai");
            var code = loyalty.GetWebAccountActivationCode(member.MemberID);
            // Asking twice returns the same code, so the code is issued once and kept.
            Assert.Equal(code, loyalty.GetWebAccountActivationCode(member.MemberID));
            // A wrong code is refused; the correct code still works afterwards, so the failed
            // attempt does not consume it.
            Assert.False(loyalty.ActivateWebAccount(member.MemberID, code + "X"));
            Assert.True(loyalty.ActivateWebAccount(member.MemberID, code));
            // Signing in again reports the web account as activated.
            Assert.True(loyalty.Validate(SignIn(userSessionId, "kai", "kai-pw")).IsWebAccountActivated);

            var change = loyalty.InitiateEmailChangeRequest(new InitiateLoyaltyEmailChangeRequest
            {
                MembershipId = member.MemberID, NewEmailAddress = "kai.new@example.com", EmailData = new LoyaltyEmailChangeEmailData { VerificationUrlFormat = "https://example.com/v/{0}" }
            });
            Assert.True(change.Success);
            // The email stays unchanged until the verification code is confirmed.
            Assert.Equal("kai@example.com", loyalty.GetMember(userSessionId).LoyaltyMember.Email);
            // A wrong code is refused and leaves the pending change in place for the real code.
            Assert.False(loyalty.VerifyEmailChange(member.MemberID, "WRONG"));
            Assert.True(loyalty.VerifyEmailChange(member.MemberID, change.VerificationCode));
            Assert.Equal("kai.new@example.com", loyalty.GetMember(userSessionId).LoyaltyMember.Email);
        }

        [Fact]
        public void J14_HistoryItemsMessagesAndFeedbackOfTheMember()
        {
            var loyalty = Loyalty();
            var userSessionId = SignedIn("ben", "tram22");
            // Posts 25 "Visit" points against ben's session through the lower-level proxy; the
            // history below expects exactly that one entry, so ben starts with none.
            new RestLoyaltyProxy(LoyaltyUri, _client).PointsTransaction(new Contracts.PointsTransactionRequest { UserSessionId = userSessionId, Points = 25, PointTypeCode = "Visit" });

            var history = loyalty.GetMemberTransactionHistory(userSessionId).ToList();
            // The history entry is expected to carry the point type as its item name and "Points"
            // as its balance type.
            Assert.Equal(("Visit", 25d, "Points"), (history.Single().ItemName, history.Single().PointsEarned, history.Single().BalanceTypeName));
            var items = loyalty.GetMemberItemList(userSessionId).ToList();
            Assert.Equal(new[] { "Early booking", "Seat choice" }, items.Select(i => i.Name));
            // Items are mapped to concrete types by position: the first must be AdvanceBooking,
            // the second AdvanceSeating.
            Assert.IsType<AdvanceBooking>(items[0]);
            Assert.IsType<AdvanceSeating>(items[1]);

            var survey = loyalty.GetMemberMessageList(userSessionId).First();
            Assert.Equal((7, true), (survey.MessageId, survey.ResponseRequired));
            // "Maybe" is refused as a response to message 7 while "Yes" is accepted.
            Assert.False(loyalty.RespondToMessage(userSessionId, null, 7, "Maybe").Success);
            Assert.True(loyalty.RespondToMessage(userSessionId, null, 7, "Yes").Success);
            // Once answered, the message no longer requires a response.
            Assert.False(loyalty.GetMemberMessageList(userSessionId).First().ResponseRequired);
            Assert.True(loyalty.SendMovieFeedback(userSessionId, "F01", 4, false, false).Success);
        }

        [Fact]
        public void J19_MembershipActivatedByItsZeroValueOrderAndRenewed()
        {
            var userSessionId = NewUserSession();
            var orders = Orders(userSessionId);
            var member = NewMember("ivy");
            // The member must be registered for activation before the activation concession is
            // added and the order completed.
            Assert.True(orders.SetMemberToActivateOnOrderComplete(member).Success);
            orders.AddLoyaltyActivateConcessionItem(new ConcessionItem { Id = "MEMB" });
            var activated = orders.CompleteZeroValueLoyaltyActivationOrder(member, "en").LoyaltyMember;
            // A zero-value activation makes the member Active with an expiry exactly one year from
            // today.
            Assert.Equal(("ivy", "Active", DateTime.Today.AddYears(1)), (activated.UserName, activated.Status, activated.ExpiryDate));

            var renewalSession = SignedIn("finn", "roe77");
            var finn = Loyalty().GetMember(renewalSession).LoyaltyMember;
            // The renewal item is picked out by its Calrevel ID among finn's items; Single fails
            // if there is none or more than one.
            var renewal = Loyalty().GetMemberItemList(renewalSession).Single(i => i.CalrevelID == "RENEW");
            var renewals = Orders(renewalSession);
            renewals.AddLoyaltyRenewalConcessionItem(new ConcessionItem { Id = "RENEW", HeadOfficeItemCode = "HO-RENEW" }, renewal);
            // The renewed expiry is a fixed date, so it comes from the server's data rather than
            // from today.
            Assert.Equal(new DateTime(2031, 6, 30), renewals.CompleteZeroValueRenewalOrder(finn, "en").UpdatedLoyaltyMember.ExpiryDate);
        }

        [Fact]
        public void J15_PasswordResetWithTheIssuedCode()
        {
            var member = Created("lou").Member;
            // The reset is initiated by email address alone, and the response identifies the
            // member that address belongs to.
            var issued = new LoyaltyMemberPasswordResetService(Client()).InitiatePasswordReset(new InitiatePasswordResetRequest
            {
                EmailAddress = "lou@example.com", EmailData = new LoyaltyMemberPasswordResetEmailData { InternetTicketingResetPasswordUrlFormat = "https://example.com/r/{0}" }
            });
            Assert.Equal((member.MemberID, "lou"), (issued.PasswordResetCode.MembershipId, issued.Member.UserName));

            var resets = new LoyaltyPasswordResetService(Client());
            var code = issued.PasswordResetCode.ResetCode;
            // Validating the code returns the member it was issued for.
            Assert.Equal(member.MemberID, resets.ValidatePasswordResetCode(new ValidatePasswordResetCodeRequest { ResetCode = code }).Member.MemberID);
            Assert.True(resets.CompletePasswordReset(new CompletePasswordResetRequest { ResetCode = code, MembershipId = member.MemberID, NewPassword = "lou-new" }).IsResetCodeValid);
            Assert.True(Loyalty().Validate(SignIn(NewUserSession(), "lou", "lou-new")).Success);
            // The old password now fails as an invalid login rather than as some other error.
            Assert.True(Loyalty().Validate(SignIn(NewUserSession(), "lou", "lou-pw")).InvalidUserNameOrPassword);
        }

        [Fact]
        public void J16_UsernameReminderAndActivationCodeForTheMemberFound()
        {
            // Creating max gives the reminder below an email address that matches exactly one
            // member.
            Created("max");
            Assert.True(new LoyaltyMemberUsernameReminderService(Client()).SendUsernameReminder(new SendUsernameReminderRequest { EmailAddress = "max@example.com" }).Success);
            // This email is expected to belong to more than one member, so no reminder is sent and
            // UniqueMemberCannotBeIdentified is set.
            var shared = new LoyaltyUsernameReminderService(Client()).SendUsernameReminder(new SendUsernameReminderRequest { EmailAddress = "moss@example.com" });
            Assert.Equal((false, true), (shared.Success, shared.UniqueMemberCannotBeIdentified));

            var activation = new LoyaltyMemberActivationService(Client());
            Assert.True(activation.SendLoyaltyActivationCode(new SendLoyaltyActivationCodeRequest { Username = "max" }).Success);
            // dan is expected to need no activation, which is reported by a flag instead of
            // sending a code.
            Assert.True(activation.SendLoyaltyActivationCode(new SendLoyaltyActivationCodeRequest { Username = "dan" }).NoActivationRequiredForUser);
        }

        [Fact]
        public void J17_ManualRewardsListedReadAndBoughtWithPoints()
        {
            // cara is signed in for the purchases, while the list and single reward are read by
            // membership 1003 without a session.
            var rewards = new LoyaltyRewardService(Client());
            var userSessionId = SignedIn("cara", "reel33");
            var list = rewards.GetManualRewardsForMember(new GetManualRewardsForMemberRequest { MembershipId = "1003" });
            Assert.Equal(new[] { 501, 502 }, list.Rewards.Select(r => r.Recognition.Id));
            // The first reward's item is expected to be mapped to the interpreter's Concession
            // group type.
            Assert.Equal(Calrevel.Loyalty.Interpreter.DataTypes.ItemGroupType.Concession, list.Rewards[0].Recognition.Item.ItemGroupType);
            Assert.Contains("Snacks", list.ItemClasses.Select(c => c.Name));
            Assert.Equal("Director's talk", rewards.GetManualReward(new GetManualRewardRequest { MembershipId = "1003", RecognitionId = 502 }).Reward.Name);

            // Local builder so both purchases use cara's session, membership 1003 and a quantity
            // of one, differing only in the recognition bought.
            PurchaseManualRewardRequest Buy(int recognitionId) => new PurchaseManualRewardRequest
            {
                UserSessionId = userSessionId, MembershipId = "1003", RecognitionId = recognitionId, Quantity = 1, EmailData = new ManualRewardPurchaseConfirmationEmailData()
            };
            var bought = rewards.PurchaseManualReward(Buy(501));
            // Buying reward 501 must leave exactly 50 points in the single balance.
            Assert.Equal((true, 50m), (bought.PurchaseSuccessful, bought.UpdatedMember.BalanceList.Single().PointsRemaining));
            var refused = rewards.PurchaseManualReward(Buy(502));
            // Reward 502 then costs more than the 50 left, so it is refused with
            // InsufficientPoints rather than a general failure.
            Assert.Equal((false, true), (refused.PurchaseSuccessful, refused.InsufficientPoints));
        }

        [Fact]
        public void J18_SignOutEndsTheMembersSession()
        {
            var userSessionId = SignedIn("dan", "moss44");
            // Signing out through the account service ends the member session that
            // RestLoyaltyService reads.
            new LoyaltyAccountService(Client()).SignOut(new LoyaltySignOutRequest { UserSessionId = userSessionId });
            Assert.False(Loyalty().GetMember(userSessionId).Success);
        }

        [Fact]
        public void J20_RestProxyAccountPaths()
        {
            // The raw proxy takes DrataLin contract types and reports outcomes as ResultCode
            // values instead of booleans.
            var proxy = new RestLoyaltyProxy(LoyaltyUri, _client);
            var userSessionId = NewUserSession();
            var created = proxy.CreateMember(new Contracts.LoyaltyRequest
            {
                UserSessionId = userSessionId, LoyaltyMember = new DataTypes.LoyaltyMember { UserName = "quin", Password = "q1", Email = "quin@example.com" }
            });
            Assert.Equal(Contracts.ResultCode.OK, created.Result);
            // Looks up the member id by login and password, with no session.
            var id = proxy.GetMemberId(new Contracts.GetMemberIdRequest { MemberLogin = "quin", MemberPassword = "q1" }).MemberId;
            Assert.Equal(id, proxy.GetMember(new Contracts.GetMemberRequest { UserSessionId = userSessionId }).LoyaltyMember.MemberId);
            // "QUIN" differs from the stored username only in case and is still reported as in
            // use.
            Assert.True(proxy.VerifyNewMembershipDetails(new Contracts.VerifyNewMembershipDetailsRequest { UserName = "QUIN" }).UserNameAlreadyInUse);
            // The next free card number is assigned by ReplaceCard below, and ValidateMember then
            // signs in with that card number instead of a username.
            var card = proxy.GetNextCardNumber(new Contracts.GetNextCardNumberRequest()).NextCardNumber;
            var results = new[]
            {
                proxy.ReplaceCard(new Contracts.MemberReplaceCardRequest { MemberId = id, NewCardNumber = card }).Result,
                proxy.UpdateMember(new Contracts.UpdateMemberRequest
                {
                    UserSessionId = userSessionId, LoyaltyMember = new DataTypes.LoyaltyMember { UserName = "quin", Email = "quin@example.com", FirstName = "Quin" }
                }).Result,
                proxy.ValidateMember(new Contracts.ValidateMemberRequest { UserSessionId = userSessionId, MemberCardNumber = card, MemberPassword = "q1" }).Result,
                proxy.SetMembershipActivated(new Contracts.SetMembershipActivatedRequest { MemberId = id, IsActivated = false }).Result,
                proxy.SetMemberToActivateOnComplete(new Contracts.SetMemberToActivateOnCompleteRequest
                {
                    UserSessionId = userSessionId, LoyaltyMember = new DataTypes.LoyaltyMember { MemberId = id }
                }).Result
            };
            // Every call in the batch must return OK; Assert.All reports each one that fails.
            Assert.All(results, r => Assert.Equal(Contracts.ResultCode.OK, r));
            // Posting points by member id needs no session and returns the updated member.
            var member = proxy.PointsTransaction(new Contracts.PointsTransactionRequest { MemberId = id, Points = 25 }).LoyaltyMember;
            // Checks the first name from the update, the replaced card, the 25 points and the
            // Inactive status set by SetMembershipActivated(false).
            Assert.Equal(("Quin", card, 25m, "Inactive"), (member.FirstName, member.CardNumber, member.BalanceList.Single().PointsRemaining, member.Status));
            // The transfer response carries the member as XML, which must name the new club.
            Assert.Contains("<ClubID>2</ClubID>", proxy.TransferMember(new Contracts.TransferMemberRequest { LoyaltyMemberId = id, NewClubId = "2" }).LoyaltyXML);

            // The result of resetting the expiry is not checked; the call only has to complete.
            proxy.ResetMemberExpiry(new Contracts.Request { UserSessionId = userSessionId });
            Assert.Equal(Contracts.ResultCode.OK, proxy.LogOffMember(new Contracts.Request { UserSessionId = userSessionId }).Result);
            Assert.Equal(Contracts.ResultCode.OK, proxy.DeleteMember(new Contracts.MemberDeleteRequest { MemberId = id }).Result);
            // Once deleted, the login lookup reports MEMBERNOTFOUND.
            Assert.Equal(Contracts.ResultCode.MEMBERNOTFOUND, proxy.GetMemberId(new Contracts.GetMemberIdRequest { MemberLogin = "quin", MemberPassword = "q1" }).Result);
        }

        [Fact]
        public void J20_RestProxyCodePaths()
        {
            var proxy = new RestLoyaltyProxy(LoyaltyUri, _client);
            var id = Created("rae").Member.MemberID;
            // CreateIfNotFound asks the server to issue a code when the member has none.
            var code = proxy.GetWebAccountActivationCode(new Contracts.GetWebAccountActivationCodeRequest { MemberId = id, CreateIfNotFound = true }).ActivationCode;
            // These contracts report success as a numeric result code of 0.
            Assert.Equal(0, proxy.ActivateWebAccount(new Contracts.ActivateWebAccountRequest { MemberId = id, ActivationCode = code }).ResultCode);
            // Once activated, rae no longer needs an activation code.
            Assert.True(proxy.SendLoyaltyActivationCode(new Contracts.SendLoyaltyActivationCodeRequest { Username = "rae" }).NoActivationRequiredForUser);
            var verification = proxy.SetEmailChangeForVerification(new Contracts.SetEmailChangeForVerificationRequest { MemberId = id, NewEmail = "rae2@example.com" }).VerificationCode;
            Assert.Equal(0, proxy.VerifyEmailChange(new Contracts.VerifyEmailChangeRequest { MemberId = id, VerificationCode = verification }).ResultCode);
            // The reminder to the new address succeeds, which confirms the verified email change
            // was applied.
            Assert.True(proxy.SendUsernameReminder(new Contracts.SendUsernameReminderRequest { EmailAddress = "rae2@example.com" }).Success);
            var reset = proxy.InitiatePasswordReset(new Contracts.InitiatePasswordResetRequest { Username = "rae" }).PasswordResetCode.ResetCode;
            // The code just issued validates before it is used to complete the reset.
            Assert.True(proxy.ValidatePasswordResetCode(new Contracts.ValidatePasswordResetCodeRequest { ResetCode = reset }).IsResetCodeValid);
            Assert.Equal(id, proxy.CompletePasswordReset(new Contracts.CompletePasswordResetRequest { ResetCode = reset, MembershipId = id, NewPassword = "r2" }).Member.MemberId);
        }

        [Fact]
        public void J20_RestProxyMemberContentPaths()
        {
            var proxy = new RestLoyaltyProxy(LoyaltyUri, _client);
            var userSessionId = SignedIn("gil", "wu88");
            Assert.Equal("Member adult", proxy.GetMemberItemList(new Contracts.GetMemberItemListRequest { UserSessionId = userSessionId, GetTicketTypes = true }).TicketTypeList.Single().Name);
            // The message list carries the id as the string "9", while the requests below pass it
            // as the number 9.
            Assert.Equal("9", proxy.GetMemberMessageList(new Contracts.GetMemberMessageListRequest { UserSessionId = userSessionId }).MessageList.Single().MessageId);
            var results = new[]
            {
                proxy.MessageResponse(new Contracts.MessageResponseRequest { UserSessionId = userSessionId, MessageId = 9, MessageData = "Drama" }).Result,
                proxy.MarkMessageAsRead(new Contracts.MarkMessageAsReadRequest { UserSessionId = userSessionId, MessageId = 9 }).Result,
                proxy.SendMovieFeedback(new Contracts.SendMovieFeedbackRequest { UserSessionId = userSessionId, MovieId = "F02", FacebookLiked = true }).Result
            };
            Assert.All(results, r => Assert.Equal(Contracts.ResultCode.OK, r));

            // Membership 1008 is expected to have exactly two manual rewards.
            Assert.Equal(2, proxy.GetManualRewardsForMember(new Contracts.Loyalty.GetManualRewardsForMemberRequest { MembershipId = "1008" }).Rewards.Count);
            Assert.Equal("Free popcorn", proxy.GetManualReward(new Contracts.Loyalty.GetManualRewardRequest { MembershipId = "1008", RecognitionId = 501 }).Reward.Name);
            var bought = proxy.PurchaseManualReward(new Contracts.Loyalty.PurchaseManualRewardRequest { UserSessionId = userSessionId, MembershipId = "1008", RecognitionId = 502, Quantity = 1 });
            // Buying reward 502 for gil's membership must leave 200 points.
            Assert.Equal(200m, bought.UpdatedMember.BalanceList.Single().PointsRemaining);
            // The purchase is the only history entry, so gil starts with no transactions.
            Assert.Equal("Director's talk", proxy.GetMemberTransactionHistory(new Contracts.MemberTransactionHistoryRequest { UserSessionId = userSessionId }).MemberTransactions.Single().ItemName);

            // One film identifier is used for both ratings and for the lookup, so the lookup finds
            // exactly the two submitted ratings.
            var film = new DataTypes.Loyalty.LoyaltyFilmIdentifier { HoCode = "F02" };
            proxy.SubmitCustomerFilmRating(new Ratings.SubmitFilmRatingRequest { UserSessionId = userSessionId, Rating = new DataTypes.Loyalty.CustomerRatings.FilmRating { FilmIdentifier = film, Score = 4 } });
            proxy.SubmitCustomerFilmTrailerRating(new Ratings.SubmitFilmTrailerRatingRequest
            {
                UserSessionId = userSessionId, Rating = new DataTypes.Loyalty.CustomerRatings.FilmTrailerRating { FilmIdentifier = film, Liked = true }
            });
            var ratings = proxy.GetCustomerRatings(new Ratings.GetRatingsRequest { UserSessionId = userSessionId, FilmIdentifiers = new List<DataTypes.Loyalty.LoyaltyFilmIdentifier> { film } });
            Assert.Equal((4, true), (ratings.FilmRatings.Single().Score, ratings.FilmTrailerRatings.Single().Liked));
            proxy.SubmitCustomerExperienceRating(new Ratings.SubmitExperienceRatingRequest
            {
                UserSessionId = userSessionId, Rating = new DataTypes.Loyalty.CustomerRatings.ExperienceRating { LoyaltyCinemaId = 1, CinemaTransactionNumber = 8001, RatingType = "Service", Score = 5 }
            });
            // Experience ratings are looked up by the same cinema id and transaction number they
            // were submitted with.
            var experience = proxy.GetCustomerExperienceRatings(new Ratings.GetExperienceRatingsRequest { UserSessionId = userSessionId, LoyaltyCinemaId = 1, CinemaTransactionNumber = 8001 });
            Assert.Equal(5, experience.Ratings.Single().Score);
            Assert.Equal(0, proxy.TrackUserActivity(new Contracts.Loyalty.TrackUserActivityRequest
            {
                Items = new[] { new DataTypes.Loyalty.UserActivityTrackingEntry { MembershipId = "1008", MessageId = 9, Action = "Open" } }
            }).ResponseCode);
            // Signing out reports a response code of 0 for success.
            Assert.Equal(0, proxy.SignOutMember(new Contracts.Loyalty.SignOutMemberRequest { UserSessionId = userSessionId }).ResponseCode);
        }

        [Fact]
        public void ValidateRefusesInvalidParametersAndTellsABadLoginFromOtherFailures()
        {
            var loyalty = Loyalty();
            // A missing password throws ArgumentException instead of returning a failed result.
            Assert.Throws<ArgumentException>(() => loyalty.Validate(new LoyaltyValidateParameters { UserSessionId = NewUserSession(), Username = "eve" }));
            // Cases: wrong password, unknown user, and eve's correct credentials limited to club
            // 3. Select is deferred, so the Validate calls run when Assert.Equal enumerates the
            // results.
            var results = new[] { SignIn(NewUserSession(), "eve", "wrong"), SignIn(NewUserSession(), "nobody", "park66"), SignIn(NewUserSession(), "eve", "park66", "3") }
                .Select(p => loyalty.Validate(p));
            // The first two are bad logins and set InvalidUserNameOrPassword; the club-restricted
            // sign-in fails without that flag.
            Assert.Equal(new[] { (false, true), (false, true), (false, false) }, results.Select(r => (r.Success, r.InvalidUserNameOrPassword)));
        }

        [Fact]
        public void SessionCallsRefuseAnEmptySessionIdAndMessageCallsTheirMissingArguments()
        {
            var loyalty = Loyalty();
            var member = new LoyaltyMember();
            // A whitespace session id counts as empty just as "" and null do; the last three calls
            // have a valid session but a message id of 0, an empty film id or a null rating.
            var calls = new Action[]
            {
                () => loyalty.GetMember(" "), () => loyalty.UpdateMember("", member), () => loyalty.CreateMember(null, member),
                () => loyalty.GetMemberTransactionHistory(""), () => loyalty.GetMemberItemList(""), () => loyalty.GetMemberMessageList(""),
                () => loyalty.GetMemberClubs(new MemberContext(), out _), () => loyalty.RespondToMessage("", 1, 1, "Yes"),
                () => loyalty.SendMovieFeedback("", "F01", 1, false, false), () => loyalty.RespondToMessage("s", null, 0, "Yes"),
                () => loyalty.SendMovieFeedback("s", "", 1, false, false), () => loyalty.SendMovieFeedback("s", "F01", null, false, false)
            };
            // Every call must throw InvalidOperationException itself, not return a failed result.
            Assert.All(calls, call => Assert.Throws<InvalidOperationException>(call));
        }

        [Fact]
        public void FailedActivationOrderIsCancelled()
        {
            var userSessionId = NewUserSession();
            var orders = Orders(userSessionId);
            var member = NewMember("nia");
            orders.SetMemberToActivateOnOrderComplete(member);
            orders.AddLoyaltyActivateConcessionItem(new ConcessionItem { Id = "MEMB" });
            var ticketing = new RestTicketingService(new Uri(_server.BaseUri, "ticketing/"), _client);
            // Adding a concession to the same session's order makes the zero-value activation
            // order fail to complete.
            ticketing.AddConcessions(new Contracts.AddConcessionsRequest
            {
                UserSessionId = userSessionId, CinemaId = "0002", Concessions = new[] { new DataTypes.Concession { ItemId = "MUG", Quantity = 1 } }
            });

            // Completion fails with the web client's failed-method exception.
            Assert.Throws<WebClientServiceFailedMethodException>(() => orders.CompleteZeroValueLoyaltyActivationOrder(member, "en"));
            // Afterwards the order no longer exists, so the failed order was cancelled rather than
            // left open.
            Assert.Contains("OrderDoesNotExist", Assert.Throws<WebClientServiceFailedMethodException>(
                () => ticketing.GetOrder(new Contracts.GetOrderRequest { UserSessionId = userSessionId })).Message);
            // The member was never activated into this session.
            Assert.False(Loyalty().GetMember(userSessionId).Success);
        }

        [Fact]
        public void MemberClubsAreTheKnownClubsOfItsMembershipsAndItsCurrentClub()
        {
            var clubs = Loyalty().GetMemberClubs(new MemberContext { UserSessionId = SignedIn("eve", "park66") }, out var currentClubId);
            // Only clubs held in the repository (1, 2, 3) are returned, and eve is expected to
            // yield clubs 1 and 2 in that order.
            Assert.Equal(new[] { "1", "2" }, clubs.Select(c => c.ID));
            Assert.Equal("2", currentClubId);
            // A session with no member gives no clubs and a null current club.
            Assert.Empty(Loyalty().GetMemberClubs(new MemberContext { UserSessionId = NewUserSession() }, out currentClubId));
            Assert.Null(currentClubId);
        }

        [Fact]
        public void SignOutWithoutASignedInMemberThrows() =>
            Assert.Throws<Exception>(() => new LoyaltyAccountService(Client()).SignOut(new LoyaltySignOutRequest { UserSessionId = NewUserSession() }));

        [Fact]
        public void ClientIdentifiersAndLanguageFlagAreSetOnTheRequestsSent()
        {
            // Created with the shared client, so creating ola is not recorded.
            var id = Created("ola").Member.MemberID;
            var sent = new RecordingClient();
            // Set before the requests are built, so every recorded request must carry the
            // alternate-language flag.
            _language.IsAlternateLanguage = true;
            var client = Client(sent);
            // The four calls below must each send exactly one request through MakeServiceRequest,
            // because the assertions read the recorded requests by index 0 to 3.
            client.InitiatePasswordReset(new InitiatePasswordResetRequest { Username = "ola", EmailData = new LoyaltyMemberPasswordResetEmailData() });
            client.SendUsernameReminder(new SendUsernameReminderRequest { EmailAddress = "ola@example.com" });
            client.SendLoyaltyActivationCode(new SendLoyaltyActivationCodeRequest { Username = "ola" });
            Loyalty(client: sent).InitiateEmailChangeRequest(new InitiateLoyaltyEmailChangeRequest
            {
                MembershipId = id, NewEmailAddress = "ola2@example.com", EmailData = new LoyaltyEmailChangeEmailData()
            });

            // Only the three requests sent by RestLoyaltyClient are checked for the client
            // identifiers.
            Assert.All(sent.Requests.Take(3).Cast<Contracts.ClientRequest>(), r => Assert.Equal(("WEB-7", "WWW"), (r.OptionalClientId, r.OptionalClientClass)));
            Assert.True(((Contracts.InitiatePasswordResetRequest)sent.Requests[0]).EmailData.IsAltLang);
            Assert.True(((Contracts.SendUsernameReminderRequest)sent.Requests[1]).IsAltLang);
            Assert.True(((Contracts.SendLoyaltyActivationCodeRequest)sent.Requests[2]).IsAltLang);
            // The fourth request comes from RestLoyaltyService, which wraps the email change in
            // SetEmailChangeForVerificationRequest.
            Assert.True(((Contracts.SetEmailChangeForVerificationRequest)sent.Requests[3]).EmailData.IsAltLang);
        }

        [Fact]
        public void InvalidResetCodeNeitherValidatesNorResetsThePassword()
        {
            var member = Created("pia").Member;
            var resets = new LoyaltyPasswordResetService(Client());
            // A random Guid is not an issued code, so validation reports it invalid.
            Assert.False(resets.ValidatePasswordResetCode(new ValidatePasswordResetCodeRequest { ResetCode = Guid.NewGuid() }).IsResetCodeValid);
            Assert.False(resets.CompletePasswordReset(new CompletePasswordResetRequest { ResetCode = Guid.NewGuid(), MembershipId = member.MemberID, NewPassword = "x" }).IsResetCodeValid);
            // The failed completion left the original password working.
            Assert.True(Loyalty().Validate(SignIn(NewUserSession(), "pia", "pia-pw")).Success);
        }

        /// <summary>
        /// Minimal context so GetMemberClubs can be given just a session id.
        /// </summary>
        private class MemberContext : ILoyaltyMemberContext
        {
            public string UserSessionId { get; set; }
        }

        /// <summary>The JSON web client, keeping each request it sends.</summary>
        private class RecordingClient : IJsonWebClient
        {
            /// <summary>
            /// The real client still sends every request, so the server sees the same traffic as
            /// without recording.
            /// </summary>
            private readonly JsonWebClient _client = new JsonWebClient();

            public List<object> Requests { get; } = new List<object>();

            /// <summary>
            /// The request is recorded before sending, so it is kept even if the send throws.
            /// </summary>
            public T MakeServiceRequest<T>(string uri, object request, string method = null)
            {
                Requests.Add(request);
                return _client.MakeServiceRequest<T>(uri, request, method);
            }

            /// <summary>
            /// GET requests are passed straight through and not recorded.
            /// </summary>
            public T MakeServiceGetRequest<T>(string uri) => _client.MakeServiceGetRequest<T>(uri);
        }
    }
}
