// Stand-in for the host platform's service API (Calrevel.Connect.Services), which is not in this
// repository: the services the proxies implement or call, and the models they pass.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Calrevel.Connect.Services.Requests.LoyaltyAccount;
using Calrevel.Connect.Services.Requests.LoyaltyEmailChange;
using Calrevel.Connect.Services.Requests.LoyaltyMemberActivation;
using Calrevel.Connect.Services.Requests.LoyaltyMemberPasswordReset;
using Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder;
using Calrevel.Connect.Services.Requests.LoyaltyRewards;
using Calrevel.Connect.Services.Responses.LoyaltyEmailChange;
using Calrevel.Connect.Services.Responses.LoyaltyMemberActivation;
using Calrevel.Connect.Services.Responses.LoyaltyMemberPasswordReset;
using Calrevel.Connect.Services.Responses.LoyaltyMemberUsernameReminder;
using Calrevel.Connect.Services.Responses.LoyaltyRewards;
using Calrevel.Connect.Services.Responses.LoyaltyService;
using Calrevel.Loyalty.Interpreter;
using GetTicketTypesResponse = DrataLin.ServiceContracts.GetTicketTypesResponse;

namespace Calrevel.Connect.Services
{
    public interface IClientApplicationIdentifiers
    {
        string ClientId { get; }
        string ClientClass { get; }
    }

    public interface IUserSessionService
    {
        string GetUserSessionId();
    }

    public interface IUserLanguageService
    {
        UserLanguageContext GetUserLanguageContext();

        bool IsAltLang();
    }

    public class UserLanguageContext
    {
        public bool IsAlternateLanguage { get; set; }
    }

    public interface IConfigurationService
    {
        bool LoyaltySignInUsingEmail { get; }
    }

    public interface ICinemaService
    {
        Cinema GetGiftStore();
    }

    public class Cinema
    {
        public string ID { get; set; }
    }

    public class Session
    {
        public string ID { get; set; }
        public string CinemaId { get; set; }
    }

    public interface ISessionService
    {
        IEnumerable<Session> GetAllCurrent(string siteGroupId);

        IEnumerable<Session> GetAllCurrent(IEnumerable<Cinema> cinemas);

        IQueryable<Session> GetAllForGeneralSale();
    }

    public interface IConcessionItemService
    {
        IEnumerable<ConcessionItem> GetAllConcessionsForCinema(Cinema cinema);
    }

    public interface ITicketTypeService
    {
        GetTicketTypesResponse GetTicketTypes(string cinemaId, string sessionId, string salesChannel, string userSessionId);
    }

    public interface IGiftCardService
    {
        GiftCardBalanceResponse GetGiftCardBalance(GiftCardDetails giftCardDetails);
    }

    public class GiftCardDetails
    {
        public string CardNumber { get; set; }
    }

    public class GiftCardBalanceResponse
    {
        public bool Succeeded { get; set; }
        public string CardNumber { get; set; }
        public DateTime? CardExpiry { get; set; }
        public long BalanceInCents { get; set; }
    }

    public interface IOrderCancellationService
    {
        void CancelOrder(Requests.OrderCancellation.CancelOrderRequest request);

        void CancelOrder(string userSessionId);
    }

    public interface ILoyaltyAccountService
    {
        void SignOut(LoyaltySignOutRequest request);
    }

    public interface ILoyaltyMemberActivationService
    {
        SendLoyaltyActivationCodeResponse SendLoyaltyActivationCode(SendLoyaltyActivationCodeRequest request);
    }

    public interface ILoyaltyMemberPasswordResetService
    {
        InitiatePasswordResetResponse InitiatePasswordReset(InitiatePasswordResetRequest request);

        ValidatePasswordResetCodeResponse ValidatePasswordResetCode(ValidatePasswordResetCodeRequest request);

        CompletePasswordResetResponse CompletePasswordReset(CompletePasswordResetRequest request);
    }

    public interface ILoyaltyPasswordResetService
    {
        InitiatePasswordResetResponse InitiatePasswordReset(InitiatePasswordResetRequest request);

        ValidatePasswordResetCodeResponse ValidatePasswordResetCode(ValidatePasswordResetCodeRequest request);

        CompletePasswordResetResponse CompletePasswordReset(CompletePasswordResetRequest request);
    }

    public interface ILoyaltyMemberUsernameReminderService
    {
        SendUsernameReminderResponse SendUsernameReminder(SendUsernameReminderRequest request);
    }

    public interface ILoyaltyUsernameReminderService
    {
        SendUsernameReminderResponse SendUsernameReminder(SendUsernameReminderRequest request);
    }

    public interface ILoyaltyRewardService
    {
        GetManualRewardsForMemberResponse GetManualRewardsForMember(GetManualRewardsForMemberRequest request);

        GetManualRewardResponse GetManualReward(GetManualRewardRequest request);

        PurchaseManualRewardResponse PurchaseManualReward(PurchaseManualRewardRequest request);
    }

    public interface IRestLoyaltyService
    {
        LoyaltyValidateResult Validate(LoyaltyValidateParameters parameters);
        LoyaltyResult GetMember(string userSessionId);
        UpdateMemberResult UpdateMember(string userSessionId, LoyaltyMember loyaltyMember);
        CreateMemberResult CreateMember(string userSessionId, LoyaltyMember loyaltyMember);
        SetMemberToActiveOnOrderCompleteResult SetMemberToActivateOnOrderComplete(string userSessionId, LoyaltyMember loyaltyMember);
        bool DeleteMember(string userSessionId, string memberId);
        bool LogOff(string userSessionId);
        string GetWebAccountActivationCode(string memberId);
        bool ActivateWebAccount(string memberId, string activationCode);
        InitiateLoyaltyEmailChangeResponse InitiateEmailChangeRequest(InitiateLoyaltyEmailChangeRequest request);
        bool VerifyEmailChange(string memberId, string verificationCode);
        IEnumerable<MemberTransaction> GetMemberTransactionHistory(string userSessionId);
        IEnumerable<LoyaltyItem> GetMemberItemList(string userSessionId);
        IEnumerable<LoyaltyMessage> GetMemberMessageList(string userSessionId);
        LoyaltyResult RespondToMessage(string userSessionId, int? recognitionId, int? messageId, string messageData);
        LoyaltyResult SendMovieFeedback(string userSessionId, string movieId, int? movieRating, bool facebookLike, bool twitterTweet);
    }

    public interface ILoyaltyMemberClubService
    {
        IEnumerable<Club> GetMemberClubs(ILoyaltyMemberContext loyaltyMemberContext, out string currentClubId);
    }

    public interface ILoyaltyMemberContext
    {
        string UserSessionId { get; }
    }

    public class Club
    {
        public string ID { get; set; }
    }

    public class LoyaltyResult
    {
        public bool Success { get; set; }
        public LoyaltyMember LoyaltyMember { get; set; }
        public DateTime? LoyaltyMemberSessionExpiry { get; set; }
    }

    public class LoyaltyValidateResult : LoyaltyResult
    {
        public bool IsWebAccountActivated { get; set; }
        public bool InvalidUserNameOrPassword { get; set; }
    }

    public class UpdateMemberResult : LoyaltyResult
    {
        public bool UsernameAlreadyExists { get; set; }
    }

    public class CreateMemberResult : UpdateMemberResult
    {
        public bool MemberAlreadyExists { get; set; }
    }

    /// <summary>Identifies a member to sign in: a user session and a username with password, a
    /// card number, or a member id.</summary>
    public class LoyaltyValidateParameters
    {
        public string UserSessionId { get; set; }
        public string Username { get; set; }
        public string MemberPassword { get; set; }
        public string MemberCardNumber { get; set; }
        public string MemberId { get; set; }
        public string ClubId { get; set; }

        public static LoyaltyValidateParameters FromMemberIdFactory(string userSessionId, string clubId, string memberId) =>
            new LoyaltyValidateParameters { UserSessionId = userSessionId, ClubId = clubId, MemberId = memberId };

        public bool ValidateParameters() =>
            !string.IsNullOrEmpty(UserSessionId)
            && (!string.IsNullOrEmpty(Username) && !string.IsNullOrEmpty(MemberPassword)
                || !string.IsNullOrEmpty(MemberCardNumber) || !string.IsNullOrEmpty(MemberId));
    }

    public class MemberTransaction
    {
        public decimal BoxOfficeValue { get; set; }
        public decimal ConcessionsValue { get; set; }
        public string CinemaId { get; set; }
        public string CinemaName { get; set; }
        public string CinemaNameAlt { get; set; }
        public string ItemName { get; set; }
        public string MovieCode { get; set; }
        public string MovieName { get; set; }
        public string MovieNameAlt { get; set; }
        public double PointsEarned { get; set; }
        public double PointsRedeemed { get; set; }
        public int BalanceTypeId { get; set; }
        public string BalanceTypeName { get; set; }
        public DateTime? SessionTime { get; set; }
        public DateTime TransactionDate { get; set; }
        public int TransactionId { get; set; }
        public int TransactionLineItem { get; set; }
        public string CalrevelTransNumber { get; set; }
    }

    public class LoyaltyMessage
    {
        public int MessageId { get; set; }
        public string MessageSubject { get; set; }
        public string MessageSubjectAlt { get; set; }
        public string MessageText { get; set; }
        public string MessageTextAlt { get; set; }
        public int RecognitionId { get; set; }
        public string ResponseDataType { get; set; }
        public ArrayList ResponseOptionList { get; set; }
        public bool ResponseRequired { get; set; }
    }
}

namespace Calrevel.Connect.Services.Exceptions
{
    // The platform's service exceptions; the proxy imports the namespace and throws none of them.
    internal static class NamespaceHolder
    {
    }
}
