// Stand-in for the loyalty side of the ticketing/loyalty server: members and their sign-in on a user
// session, codes, items, messages, history, ratings and manual rewards, from State and data.json.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Serialization;
using DrataLin.DataTypes;
using DrataLin.DataTypes.Loyalty;
using DrataLin.DataTypes.Loyalty.CustomerRatings;
using DrataLin.ServiceContracts;
using DrataLin.ServiceContracts.Loyalty;
using DrataLin.ServiceContracts.Loyalty.CustomerRatings;
using Newtonsoft.Json;

namespace DrataLinServer
{
    public partial class Server
    {
        private static readonly TimeSpan LoyaltySessionLength = TimeSpan.FromMinutes(30);

        // Member fields an update leaves alone: the server keeps them (cards, clubs, points, status).
        private static readonly string[] ServerHeldMemberFields = { "MemberId", "CardNumber", "CardList", "ClubID", "ClubName", "BalanceList",
            "ExpiryPointsList", "Memberships", "Status", "MembershipActivated", "ExpiryDate", "LoyaltySessionExpiry", "MemberLevelId", "MemberLevelName" };

        partial void RegisterLoyalty()
        {
            Post<ValidateMemberRequest>("member/validate", ValidateMember);
            Post<GetMemberRequest>("member", r => ForMember(r.UserSessionId, a => new LoyaltyResponse { LoyaltyMember = Out(a, r.UserSessionId) }));
            Post<LoyaltyRequest>("member/create", CreateMember);
            Post<UpdateMemberRequest>("member/update", r => ForMember(r.UserSessionId, a => UpdateMember(a, r)));
            Post<MemberDeleteRequest>("member/delete", DeleteMember);
            Post<Request>("member/logoff", r => new Response { Result = State.LoyaltySessions.Remove(r.UserSessionId ?? "") ? ResultCode.OK : ResultCode.NoLoyaltyMember });
            Post<SignOutMemberRequest>("member/signout", SignOutMember);
            Post<Request>("member/resetsessionexpiry", r =>
            {
                var a = SignedIn(r.UserSessionId);
                if (a != null) SignIn(r.UserSessionId, a);
                return "";
            });
            Post<SetMemberToActivateOnCompleteRequest>("member/activateoncomplete", SetMemberToActivateOnComplete);
            Post<SetMembershipActivatedRequest>("member/activate", r =>
            {
                var a = ById(string.IsNullOrEmpty(r.MemberId) ? r.LoyaltyMember?.MemberId : r.MemberId);
                if (a != null && a.MembershipActivated != r.IsActivated) Activate(a, r.IsActivated);
                return new LoyaltyResponse { Result = a == null ? ResultCode.MEMBERNOTFOUND : ResultCode.OK, LoyaltyMember = Out(a, r.UserSessionId) };
            });
            Post<GetWebAccountActivationCodeRequest>("member/webaccountactivationcode", r =>
            {
                var a = ById(r.MemberId);
                if (a != null && a.ActivationCode == null && r.CreateIfNotFound && !a.WebAccountActivated) a.ActivationCode = NewCode();
                var code = a == null ? ResultCode.MEMBERNOTFOUND : a.ActivationCode == null ? ResultCode.InvalidRequestData : ResultCode.OK;
                return new GetWebAccountActivationCodeResponse { ResultCode = (int)code, ActivationCode = a?.ActivationCode };
            });
            Post<ActivateWebAccountRequest>("member/activatewebaccount", r =>
            {
                var a = ById(r.MemberId);
                var code = a == null ? ResultCode.MEMBERNOTFOUND : a.ActivationCode == null || a.ActivationCode != r.ActivationCode ? ResultCode.InvalidRequestData : ResultCode.OK;
                if (code == ResultCode.OK) { a.WebAccountActivated = true; a.ActivationCode = null; }
                return new ActivateWebAccountResponse { ResultCode = (int)code };
            });
            Post<SendLoyaltyActivationCodeRequest>("member/sendactivationcode", r =>
            {
                var found = Find(r.Username, r.Email);
                var a = found.Count == 1 ? found[0] : null;
                if (a != null && !a.WebAccountActivated && a.ActivationCode == null) a.ActivationCode = NewCode();
                return new SendLoyaltyActivationCodeResponse { Success = a != null && !a.WebAccountActivated, MemberNotFound = found.Count == 0,
                    UniqueMemberCannotBeIdentified = found.Count > 1, NoActivationRequiredForUser = a != null && a.WebAccountActivated };
            });
            Post<SetEmailChangeForVerificationRequest>("member/emailchange", r =>
            {
                var a = ById(r.MemberId);
                var code = a == null ? ResultCode.MEMBERNOTFOUND
                    : string.IsNullOrEmpty(r.NewEmail) || State.Members.Any(m => m != a && Same(m.Email, r.NewEmail)) ? ResultCode.InvalidRequestData : ResultCode.OK;
                if (code == ResultCode.OK) { a.NewEmail = r.NewEmail; a.EmailCode = NewCode(); }
                return new SetEmailChangeForVerificationResponse { ResultCode = (int)code, VerificationCode = code == ResultCode.OK ? a.EmailCode : null };
            });
            Post<VerifyEmailChangeRequest>("member/verifyemailchange", r =>
            {
                var a = ById(r.MemberId);
                var code = a == null ? ResultCode.MEMBERNOTFOUND : a.EmailCode == null || a.EmailCode != r.VerificationCode ? ResultCode.InvalidRequestData
                    : a.NewEmail == null ? ResultCode.EmailChangeAlreadyVerified : ResultCode.OK;
                if (code == ResultCode.OK) { a.Email = a.NewEmail; a.NewEmail = null; }
                return new VerifyEmailChangeResponse { ResultCode = (int)code };
            });
            Post<MemberTransactionHistoryRequest>("member/transactions", r => ForMember(r.UserSessionId, a => new MemberTransactionHistoryResponse
            {
                MemberTransactions = a.Transactions.Where(t => (r.DateFrom == null || t.TransactionDate >= r.DateFrom) && (r.DateTo == null || t.TransactionDate <= r.DateTo))
                    .OrderByDescending(t => t.TransactionDate).Take(r.MaxResults ?? int.MaxValue).ToList()
            }));
            Post<PointsTransactionRequest>("member/transaction", PointsTransaction);
            Post<GetMemberItemListRequest>("member/items", r => ForMember(r.UserSessionId, a =>
            {
                LoyaltyItem[] Pick(bool wanted, LoyaltyItem[] items) => wanted ? (items ?? new LoyaltyItem[0])
                    .Where(i => r.SupressSelectedSessionDateTimeFilter || i.LatestDateAvail >= r.SelectedSessionDateTime).ToArray() : null;
                var all = a.Items;
                return new GetMemberItemListResponse { TicketTypeList = Pick(r.GetTicketTypes, all.TicketTypeList), DiscountList = Pick(r.GetDiscounts, all.DiscountList),
                    ConcessionList = Pick(r.GetConcessions, all.ConcessionList), AdvanceBookingList = Pick(r.GetAdvanceBookings, all.AdvanceBookingList),
                    AdvanceSeatingList = Pick(r.GetAdvanceSeatingRecognitions, all.AdvanceSeatingList) };
            }));
            Post<GetMemberMessageListRequest>("member/messages", r => ForMember(r.UserSessionId, a => new GetMemberMessageListResponse { MessageList = a.Messages }));
            Post<MessageResponseRequest>("member/messages/respond", r => ForMember(r.UserSessionId, a =>
            {
                var m = Message(a, r.MessageId, r.RecognitionId);
                var ok = m != null && (m.ResponseOptionList == null || m.ResponseOptionList.Count == 0 || m.ResponseOptionList.Contains(r.MessageData));
                if (ok) { a.MessageResponses[m.MessageId] = r.MessageData; m.ResponseRequired = false; }
                return new Response { Result = ok ? ResultCode.OK : ResultCode.InvalidRequestData };
            }));
            Post<MarkMessageAsReadRequest>("member/messages/markasread", r => ForMember(r.UserSessionId, a =>
            {
                var m = Message(a, r.MessageId, r.RecognitionId);
                if (m != null) m.MessageReadDate = DateTime.Now;
                return new MarkMessageAsReadResponse { Result = m != null ? ResultCode.OK : ResultCode.InvalidRequestData };
            }));
            Post<SendMovieFeedbackRequest>("member/sendmoviefeedback", r => ForMember(r.UserSessionId, a =>
            {
                var ok = !string.IsNullOrEmpty(r.MovieId) && (r.FacebookLiked || r.Tweeted || r.MovieRating.HasValue);
                if (ok) Keep(a.MovieFeedback, r, f => f.MovieId == r.MovieId);
                return new Response { Result = ok ? ResultCode.OK : ResultCode.InvalidRequestData };
            }));
            Post<InitiatePasswordResetRequest>("member/initiatepasswordreset", r =>
            {
                var found = Find(r.Username, r.EmailAddress);
                var a = found.Count == 1 ? found[0] : null;
                if (a != null) a.ResetCode = new LoyaltyMemberPasswordResetCode { MembershipId = a.MemberId, ResetCode = Guid.NewGuid(), DateCreated = DateTime.Now };
                return new InitiatePasswordResetResponse { PasswordResetCode = a?.ResetCode, Member = Out(a), MemberNotFound = found.Count == 0, UniqueMemberCannotBeIdentified = found.Count > 1 };
            });
            Post<ValidatePasswordResetCodeRequest>("member/validatepasswordresetcode", r =>
            {
                var a = ByResetCode(r.ResetCode);
                return new ValidatePasswordResetCodeResponse { IsResetCodeValid = a != null, Member = Out(a) };
            });
            Post<CompletePasswordResetRequest>("member/completepasswordreset", r =>
            {
                var a = ByResetCode(r.ResetCode);
                if (a != null && a.MemberId != r.MembershipId) a = null;
                if (a != null) { a.Password = r.NewPassword; a.ResetCode = null; }
                return new CompletePasswordResetResponse { IsResetCodeValid = a != null, Member = Out(a) };
            });
            Post<SendUsernameReminderRequest>("member/sendusernamereminder", r =>
            {
                var found = Find(null, r.EmailAddress);
                return new SendUsernameReminderResponse { Success = found.Count == 1, MemberNotFound = found.Count == 0, UniqueMemberCannotBeIdentified = found.Count > 1 };
            });
            Post<GetManualRewardsForMemberRequest>("member/manualrewards/list", r =>
            {
                var a = ById(r.MembershipId);
                var all = State.ManualRewards;
                return new GetManualRewardsForMemberResponse { Rewards = a == null ? new List<ManualReward>() : RewardsFor(a).ToList(),
                    RecognitionTypes = all.RecognitionTypes, ItemClasses = all.ItemClasses, ItemGroups = all.ItemGroups };
            });
            Post<GetManualRewardRequest>("member/manualrewards/get", r =>
                new GetManualRewardResponse { Reward = ById(r.MembershipId) is LoyaltyAccount a ? RewardsFor(a).FirstOrDefault(w => w.Recognition.Id == r.RecognitionId) : null });
            Post<PurchaseManualRewardRequest>("member/manualrewards/purchase", PurchaseManualReward);
            Post<GetMemberIdRequest>("Id", r =>
            {
                var byCard = !string.IsNullOrEmpty(r.MemberCardNumber);
                var a = State.Members.FirstOrDefault(m => byCard ? Same(m.CardNumber, r.MemberCardNumber) && (string.IsNullOrEmpty(r.MemberPassword) || m.Password == r.MemberPassword)
                    : Same(m.UserName, r.MemberLogin) && m.Password == r.MemberPassword);
                return new GetMemberIdResponse { Result = a == null ? ResultCode.MEMBERNOTFOUND : ResultCode.OK, MemberId = a?.MemberId };
            });
            Post<GetNextCardNumberRequest>("nextcard", r => new GetNextCardNumberResponse
            {
                Result = r.ClubId == null || State.Clubs.Any(c => c.Id == r.ClubId.ToString()) ? ResultCode.OK : ResultCode.MembershipError,
                NextCardNumber = Above(State.LastCardNumber, m => m.CardNumber).ToString()
            });
            Post<VerifyNewMembershipDetailsRequest>("member/VerifyNewMembershipDetails", r => new VerifyNewMembershipDetailsResponse
            {
                UserNameAlreadyInUse = State.Members.Any(m => Same(m.UserName, r.UserName)),
                EmailAlreadyInUse = State.Members.Any(m => Same(m.Email, r.Email)),
                CardNumberAlreadyInUse = State.Members.Any(m => Same(m.CardNumber, r.CardNumber))
            });
            Post<MemberReplaceCardRequest>("member/replacecard", r =>
            {
                var a = ById(r.MemberId);
                var code = a == null ? ResultCode.MEMBERNOTFOUND
                    : string.IsNullOrEmpty(r.NewCardNumber) || State.Members.Any(m => Same(m.CardNumber, r.NewCardNumber)) ? ResultCode.InvalidRequestData : ResultCode.OK;
                if (code == ResultCode.OK) { a.CardNumber = r.NewCardNumber; a.CardList.Add(r.NewCardNumber); }
                return new MemberReplaceCardResponse { Result = code };
            });
            Post<TransferMemberRequest>("member/transfer", r =>
            {
                var a = ById(r.LoyaltyMemberId);
                var club = State.Clubs.FirstOrDefault(c => c.Id == r.NewClubId);
                var code = a == null ? ResultCode.MEMBERNOTFOUND : club == null ? ResultCode.MembershipError : ResultCode.OK;
                if (code != ResultCode.OK) return new LoyaltyXMLResponse { Result = code };
                a.ClubID = club.Id;
                a.ClubName = club.Name;
                if (!string.IsNullOrEmpty(r.NewCardNumber)) a.CardNumber = r.NewCardNumber;
                var xml = new StringWriter();
                new XmlSerializer(typeof(LoyaltyMember)).Serialize(xml, Out(a, r.UserSessionId));
                return new LoyaltyXMLResponse { Result = code, LoyaltyXML = xml.ToString() };
            });
            Post<TrackUserActivityRequest>("member/activity/add", r =>
            {
                var items = r.Items ?? new UserActivityTrackingEntry[0];
                var ok = items.All(i => ById(i.MembershipId) != null);
                if (ok) foreach (var i in items) ById(i.MembershipId).Activity.Add(i);
                return new TrackUserActivityResponse { ResponseCode = ok ? 0 : ResponseCodes.MemberNotFound };
            });
            Post<SubmitFilmRatingRequest>("member/customerratings/film/submit", r => Rated(r.UserSessionId, SubmitFilmRatingResponse.FailedResponse, a =>
            {
                Keep(a.FilmRatings, r.Rating, x => SameFilm(x.FilmIdentifier, r.Rating.FilmIdentifier));
                return new SubmitFilmRatingResponse();
            }));
            Post<SubmitFilmTrailerRatingRequest>("member/customerratings/filmtrailer/submit", r => Rated(r.UserSessionId, SubmitFilmTrailerRatingResponse.FailedResponse, a =>
            {
                Keep(a.TrailerRatings, r.Rating, x => SameFilm(x.FilmIdentifier, r.Rating.FilmIdentifier));
                return new SubmitFilmTrailerRatingResponse();
            }));
            Post<SubmitExperienceRatingRequest>("member/customerratings/experience/submit", r => Rated(r.UserSessionId, SubmitExperienceRatingResponse.FailedResponse, a =>
            {
                Keep(a.ExperienceRatings, r.Rating, x => x.LoyaltyCinemaId == r.Rating.LoyaltyCinemaId
                    && x.CinemaTransactionNumber == r.Rating.CinemaTransactionNumber && x.RatingType == r.Rating.RatingType);
                return new SubmitExperienceRatingResponse();
            }));
            Post<GetRatingsRequest>("member/customerratings", r => Rated(r.UserSessionId, GetRatingsResponse.FailedResponse, a => new GetRatingsResponse
            {
                FilmRatings = a.FilmRatings.Where(x => r.FilmIdentifiers?.Any(f => SameFilm(f, x.FilmIdentifier)) ?? true).ToList(),
                FilmTrailerRatings = a.TrailerRatings.Where(x => r.FilmIdentifiers?.Any(f => SameFilm(f, x.FilmIdentifier)) ?? true).ToList()
            }));
            Post<GetExperienceRatingsRequest>("member/customerratings/experience", r => Rated(r.UserSessionId, GetExperienceRatingsResponse.FailedResponse, a => new GetExperienceRatingsResponse
            {
                Ratings = a.ExperienceRatings.Where(x => x.LoyaltyCinemaId == r.LoyaltyCinemaId && x.CinemaTransactionNumber == r.CinemaTransactionNumber
                    && (r.RatingTypes == null || r.RatingTypes.Count == 0 || r.RatingTypes.Contains(x.RatingType))).ToList()
            }));
        }

        /// <summary>An order with an activation item carries out the activation set for its user session and signs
        /// the member in; an order of a signed-in member with the renewal item of its club renews the membership.</summary>
        partial void OnOrderCompleted(string userSessionId)
        {
            if (userSessionId == null || !State.Orders.TryGetValue(userSessionId, out var order)) return;
            var items = order.Concessions ?? new Concession[0];
            if (items.Any(c => c.IsLoyaltyMembershipActivation) && State.ActivateOnComplete.TryGetValue(userSessionId, out var member))
            {
                State.ActivateOnComplete.Remove(userSessionId);
                var a = ById(member.MemberId) ?? AddAccount(member);
                Activate(a, true);
                SignIn(userSessionId, a);
            }
            var signedIn = SignedIn(userSessionId);
            if (signedIn != null && items.Any(c => c.ItemId == State.Clubs.FirstOrDefault(x => x.Id == signedIn.ClubID)?.RenewalItemId)) Activate(signedIn, true);
        }

        private void Post<T>(string path, Func<T, object> handler) => Route("POST", "loyalty/" + path, c => handler(c.Read<T>()));

        private ValidateMemberResponse ValidateMember(ValidateMemberRequest r)
        {
            var found = !string.IsNullOrEmpty(r.MemberLogin) || !string.IsNullOrEmpty(r.MemberEmail) ? Find(r.MemberLogin, r.MemberEmail)
                : State.Members.Where(m => Same(m.CardNumber, r.MemberCardNumber) || Same(m.MemberId, r.MemberId)).ToList();
            var a = found.Count == 1 ? found[0] : null;
            // Without a password only a member id is taken, and only from the session it is signed in on.
            var reread = a != null && string.IsNullOrEmpty(r.MemberPassword) && Same(a.MemberId, r.MemberId) && a == SignedIn(r.UserSessionId);
            var code = string.IsNullOrEmpty(r.UserSessionId) ? ResultCode.InvalidRequestData
                : a == null ? ResultCode.MEMBERNOTFOUND
                : !reread && a.Password != r.MemberPassword ? ResultCode.MEMBERPASSWORDINVALID
                : !string.IsNullOrEmpty(r.ClubId) && a.ClubID != r.ClubId && !(a.Memberships?.Any(m => m.ClubId == r.ClubId) ?? false) ? ResultCode.MembershipError
                : ResultCode.OK;
            var response = new ValidateMemberResponse { Result = code };
            if (code != ResultCode.OK) return response;
            SignIn(r.UserSessionId, a);
            response.IsWebAccountActivated = a.WebAccountActivated;
            if (r.ReturnMember) response.LoyaltyMember = response.Member = Out(a, r.UserSessionId);
            return response;
        }

        private LoyaltyResponse CreateMember(LoyaltyRequest r)
        {
            var code = r.LoyaltyMember == null || string.IsNullOrEmpty(r.UserSessionId) || string.IsNullOrEmpty(r.LoyaltyMember.Password)
                ? ResultCode.InvalidRequestData : Clash(r.LoyaltyMember, null);
            if (code != ResultCode.OK) return new LoyaltyResponse { Result = code };
            var a = AddAccount(r.LoyaltyMember);
            Activate(a, true);
            SignIn(r.UserSessionId, a);
            return new LoyaltyResponse { Result = code, LoyaltyMember = Out(a, r.UserSessionId) };
        }

        private Response UpdateMember(LoyaltyAccount a, UpdateMemberRequest r)
        {
            var m = r.LoyaltyMember;
            var code = m == null ? ResultCode.InvalidRequestData : Clash(m, a);
            if (code != ResultCode.OK) return new Response { Result = code };
            foreach (var p in typeof(LoyaltyMember).GetProperties().Where(p => !ServerHeldMemberFields.Contains(p.Name)))
                if (!(p.Name == "Password" && string.IsNullOrEmpty(m.Password)) && (r.UpdatePreferences || !p.Name.StartsWith("Prefer")))
                    p.SetValue(a, p.GetValue(m));
            return new Response { Result = code };
        }

        private MemberDeleteResponse DeleteMember(MemberDeleteRequest r)
        {
            var a = ById(r.MemberId);
            var code = a == null ? ResultCode.MEMBERNOTFOUND
                : !string.IsNullOrEmpty(r.OptionalUserSessionId) && SignedIn(r.OptionalUserSessionId) != a ? ResultCode.MembershipError : ResultCode.OK;
            if (code != ResultCode.OK) return new MemberDeleteResponse { Result = code };
            State.Members.Remove(a);
            foreach (var s in State.LoyaltySessions.Where(s => s.Value.MemberId == a.MemberId).ToList()) State.LoyaltySessions.Remove(s.Key);
            return new MemberDeleteResponse { Result = code };
        }

        private SignOutMemberResponse SignOutMember(SignOutMemberRequest r)
        {
            var signedIn = SignedIn(r.UserSessionId) != null;
            State.LoyaltySessions.Remove(r.UserSessionId ?? "");
            if (signedIn && r.CancelAssociatedOrder)
            {
                State.ActivateOnComplete.Remove(r.UserSessionId);
                CancelOrder(new Request { UserSessionId = r.UserSessionId });
            }
            return new SignOutMemberResponse { ResponseCode = signedIn ? 0 : ResponseCodes.NoLoyaltyMember };
        }

        private Response SetMemberToActivateOnComplete(SetMemberToActivateOnCompleteRequest r)
        {
            var a = ById(r.LoyaltyMember?.MemberId);
            var code = r.LoyaltyMember == null || string.IsNullOrEmpty(r.UserSessionId) ? ResultCode.InvalidRequestData
                : a == null ? Clash(r.LoyaltyMember, null) : a.MembershipActivated ? ResultCode.LOYALTYMEMBERALREADYEXISTS : ResultCode.OK;
            if (code == ResultCode.OK) State.ActivateOnComplete[r.UserSessionId] = r.LoyaltyMember;
            return new SetMemberToActivateOnCompleteResponse { Result = code };
        }

        private LoyaltyResponse PointsTransaction(PointsTransactionRequest r)
        {
            var a = string.IsNullOrEmpty(r.MemberId) ? SignedIn(r.UserSessionId) : ById(r.MemberId);
            var balance = a?.BalanceList?.FirstOrDefault(b => b.IsDefault) ?? a?.BalanceList?.FirstOrDefault();
            var code = a == null ? ResultCode.MEMBERNOTFOUND
                : balance == null || balance.PointsRemaining + r.Points < 0 ? ResultCode.InsufficientPoints
                : r.CheckAlreadyGiven && a.Transactions.Any(t => t.CalrevelTransactionId?.ToString() == r.TransactionNumber) ? ResultCode.InvalidRequestData
                : ResultCode.OK;
            if (code != ResultCode.OK) return new LoyaltyResponse { Result = code };
            balance.PointsRemaining += r.Points;
            AddTransaction(a, balance, r.PointTypeCode, r.Points, r.TransactionDate == default(DateTime) ? DateTime.Now : r.TransactionDate,
                int.TryParse(r.TransactionNumber, out var number) ? number : (int?)null);
            return new LoyaltyResponse { Result = code, LoyaltyMember = Out(a, r.UserSessionId) };
        }

        private PurchaseManualRewardResponse PurchaseManualReward(PurchaseManualRewardRequest r)
        {
            var a = SignedIn(r.UserSessionId);
            if (a == null || a.MemberId != r.MembershipId) throw new InvalidOperationException("The member is not signed in on this user session.");
            var reward = RewardsFor(a).FirstOrDefault(w => w.Recognition.Id == r.RecognitionId);
            var response = new PurchaseManualRewardResponse { RecognitionNotFound = reward == null };
            if (reward == null) return response;
            var recognition = reward.Recognition;
            var quantity = Math.Max(1, r.Quantity);
            var balance = a.BalanceList.First(b => b.BalanceTypeID == recognition.BalanceTypeId.ToString());
            response.RecognitionNoLongerAvailable = recognition.LatestAvailableDate < DateTime.Now
                || !recognition.IsUnlimitedReward && recognition.TotalTaken + quantity > recognition.TotalAvailable;
            response.InsufficientPoints = balance.PointsRemaining < recognition.PointsCost * quantity;
            if (response.RecognitionNoLongerAvailable || response.InsufficientPoints) return response;
            balance.PointsRemaining -= recognition.PointsCost * quantity;
            recognition.TotalTaken += quantity;
            AddTransaction(a, balance, reward.Name, -recognition.PointsCost * quantity, DateTime.Now, null);
            response.PurchaseSuccessful = true;
            response.UpdatedReward = reward;
            response.UpdatedMember = Out(a, r.UserSessionId);
            return response;
        }

        /// <summary>Runs f for the member signed in on the session, or answers NoLoyaltyMember in T's Result.</summary>
        private object ForMember<T>(string userSessionId, Func<LoyaltyAccount, T> f) where T : new()
        {
            var a = SignedIn(userSessionId);
            if (a != null) return f(a);
            var failed = new T();
            typeof(T).GetProperty("Result").SetValue(failed, ResultCode.NoLoyaltyMember);
            return failed;
        }

        /// <summary>For the rating paths: f for the member signed in on the session, or the failure NoLoyaltyMember.</summary>
        private object Rated(string userSessionId, Func<int, string, object> failed, Func<LoyaltyAccount, object> f)
        {
            var a = SignedIn(userSessionId);
            return a != null ? f(a) : failed(ResponseCodes.NoLoyaltyMember, "No member is signed in on this user session.");
        }

        private LoyaltyAccount ById(string memberId) => State.Members.FirstOrDefault(m => Same(m.MemberId, memberId));

        private LoyaltyAccount SignedIn(string userSessionId) =>
            userSessionId != null && State.LoyaltySessions.TryGetValue(userSessionId, out var s) && s.Expiry > DateTime.Now ? ById(s.MemberId) : null;

        private LoyaltyAccount ByResetCode(Guid code) =>
            State.Members.FirstOrDefault(m => m.ResetCode != null && m.ResetCode.ResetCode == code && m.ResetCode.DateCreated > DateTime.Now.AddDays(-1));

        /// <summary>The members with the username, or with the email when no username is given.</summary>
        private List<LoyaltyAccount> Find(string username, string email) =>
            State.Members.Where(m => string.IsNullOrEmpty(username) ? Same(m.Email, email) : Same(m.UserName, username)).ToList();

        private static bool Same(string a, string b) => !string.IsNullOrEmpty(b) && string.Equals(a, b, StringComparison.OrdinalIgnoreCase);

        private static bool SameFilm(LoyaltyFilmIdentifier a, LoyaltyFilmIdentifier b) => a?.HoCode == b?.HoCode && a?.Hopk == b?.Hopk;

        private static void Keep<T>(List<T> list, T item, Predicate<T> same)
        {
            list.RemoveAll(same);
            list.Add(item);
        }

        private ResultCode Clash(LoyaltyMember m, LoyaltyAccount self) =>
            State.Members.Any(x => x != self && Same(x.UserName, m.UserName)) ? ResultCode.MEMBERUSERNAMEALREADYEXISTS
            : State.Members.Any(x => x != self && Same(x.Email, m.Email)) ? ResultCode.LOYALTYMEMBERALREADYEXISTS : ResultCode.OK;

        private static LoyaltyMessage Message(LoyaltyAccount a, int? messageId, int? recognitionId) =>
            a.Messages.FirstOrDefault(m => messageId > 0 ? m.MessageId == messageId.ToString() : recognitionId > 0 && m.RecognitionId == recognitionId);

        private IEnumerable<ManualReward> RewardsFor(LoyaltyAccount a) =>
            State.ManualRewards.Rewards.Where(w => a.BalanceList?.Any(b => b.BalanceTypeID == w.Recognition.BalanceTypeId.ToString()) ?? false);

        /// <summary>The number after both the last given and every member's.</summary>
        private long Above(long last, Func<LoyaltyAccount, string> number) =>
            Math.Max(last, State.Members.Select(m => long.TryParse(number(m), out var n) ? n : 0).DefaultIfEmpty().Max()) + 1;

        private static string NewCode() => Guid.NewGuid().ToString("N").Substring(0, 8).ToUpperInvariant();

        private LoyaltyAccount AddAccount(LoyaltyMember m)
        {
            var a = Copy<LoyaltyAccount>(m);
            var club = State.Clubs.FirstOrDefault(c => c.Id == m.ClubID) ?? State.Clubs.First();
            a.MemberId = (State.LastMemberId = Above(State.LastMemberId, x => x.MemberId)).ToString();
            a.CardNumber = string.IsNullOrEmpty(m.CardNumber) ? (State.LastCardNumber = Above(State.LastCardNumber, x => x.CardNumber)).ToString() : m.CardNumber;
            a.ClubID = club.Id;
            a.ClubName = club.Name;
            a.BalanceList = Copy<MemberBalance[]>(club.Balances);
            State.Members.Add(a);
            return a;
        }

        /// <summary>Activates (for a year from the later of today and the expiry) or deactivates the membership.</summary>
        private static void Activate(LoyaltyAccount a, bool active)
        {
            a.MembershipActivated = active;
            a.Status = active ? "Active" : "Inactive";
            if (!active) return;
            a.ExpiryDate = (a.ExpiryDate > DateTime.Today ? a.ExpiryDate : DateTime.Today).AddYears(1);
            a.Memberships = new[] { new LoyaltyMembership { Id = a.MemberId, ClubId = a.ClubID, ClubName = a.ClubName, CardNumber = a.CardNumber, ExpiryDate = a.ExpiryDate } }
                .Concat((a.Memberships ?? new LoyaltyMembership[0]).Where(x => x.ClubId != a.ClubID)).ToArray();
        }

        private void SignIn(string userSessionId, LoyaltyAccount a) => State.LoyaltySessions[userSessionId] = (a.MemberId, DateTime.Now.Add(LoyaltySessionLength));

        private void AddTransaction(LoyaltyAccount a, MemberBalance balance, string itemName, decimal points, DateTime date, int? calrevelTransactionId) =>
            a.Transactions.Add(new LoyaltyMemberTransaction
            {
                TransactionId = State.Members.SelectMany(m => m.Transactions).Select(t => t.TransactionId).DefaultIfEmpty().Max() + 1,
                TransactionDate = date, ItemName = itemName, CalrevelTransactionId = calrevelTransactionId,
                PointsEarned = (double)Math.Max(points, 0), PointsRedeemed = (double)Math.Max(-points, 0),
                BalanceTypeId = int.TryParse(balance.BalanceTypeID, out var id) ? id : 0, BalanceTypeName = balance.Name
            });

        /// <summary>The member as sent out: without the password, with the expiry of the user session it is signed in on.</summary>
        private LoyaltyMember Out(LoyaltyAccount a, string userSessionId = null)
        {
            if (a == null) return null;
            var m = Copy<LoyaltyMember>(a);
            m.Password = "";
            m.LoyaltySessionExpiry = userSessionId != null && State.LoyaltySessions.TryGetValue(userSessionId, out var s) && s.MemberId == a.MemberId ? s.Expiry : (DateTime?)null;
            return m;
        }

        private static T Copy<T>(object o) => JsonConvert.DeserializeObject<T>(JsonConvert.SerializeObject(o));
    }

    public partial class State
    {
        public List<LoyaltyClub> Clubs { get; set; } = new List<LoyaltyClub>();

        public List<LoyaltyAccount> Members { get; set; } = new List<LoyaltyAccount>();

        /// <summary>The manual rewards on offer, with their recognition types, item classes and groups.</summary>
        public GetManualRewardsForMemberResponse ManualRewards { get; set; } = new GetManualRewardsForMemberResponse();

        [JsonIgnore]
        public long LastMemberId, LastCardNumber;

        [JsonIgnore]
        public Dictionary<string, (string MemberId, DateTime Expiry)> LoyaltySessions { get; } = new Dictionary<string, (string, DateTime)>();

        /// <summary>Per user session, the member to create or activate when its order is completed.</summary>
        [JsonIgnore]
        public Dictionary<string, LoyaltyMember> ActivateOnComplete { get; } = new Dictionary<string, LoyaltyMember>();
    }

    public class LoyaltyClub
    {
        public string Id { get; set; }

        public string Name { get; set; }

        /// <summary>The concession item whose purchase renews a membership of the club.</summary>
        public string RenewalItemId { get; set; }

        /// <summary>The balances a new member of the club starts with.</summary>
        public MemberBalance[] Balances { get; set; }
    }

    /// <summary>A stored member: the member with its password, and what the server keeps for it.</summary>
    public class LoyaltyAccount : LoyaltyMember
    {
        public bool WebAccountActivated { get; set; }
        public string ActivationCode { get; set; }
        public string NewEmail { get; set; }
        public string EmailCode { get; set; }
        public LoyaltyMemberPasswordResetCode ResetCode { get; set; }
        public GetMemberItemListResponse Items { get; set; } = new GetMemberItemListResponse();
        public List<LoyaltyMessage> Messages { get; set; } = new List<LoyaltyMessage>();
        public Dictionary<string, string> MessageResponses { get; set; } = new Dictionary<string, string>();
        public List<LoyaltyMemberTransaction> Transactions { get; set; } = new List<LoyaltyMemberTransaction>();
        public List<SendMovieFeedbackRequest> MovieFeedback { get; set; } = new List<SendMovieFeedbackRequest>();
        public List<FilmRating> FilmRatings { get; set; } = new List<FilmRating>();
        public List<FilmTrailerRating> TrailerRatings { get; set; } = new List<FilmTrailerRating>();
        public List<ExperienceRating> ExperienceRatings { get; set; } = new List<ExperienceRating>();
        public List<UserActivityTrackingEntry> Activity { get; set; } = new List<UserActivityTrackingEntry>();
    }
}
