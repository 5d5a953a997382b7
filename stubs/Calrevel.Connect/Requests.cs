// Stand-in for the host platform's service API (Calrevel.Connect.Services.Requests), which is not in
// this repository: the platform's requests that the proxies map onto the service contracts.
using System;
using Calrevel.Connect.Loyalty;

namespace Calrevel.Connect.Services.Requests.LoyaltyAccount
{
    public class LoyaltySignOutRequest
    {
        public string UserSessionId { get; set; }
        public bool CancelAssociatedOrder { get; set; }
    }
}

namespace Calrevel.Connect.Services.Requests.LoyaltyMemberActivation
{
    public class SendLoyaltyActivationCodeRequest
    {
        public string Username { get; set; }
        public string Email { get; set; }
        public string ActivationUrlFormat { get; set; }
        public string CustomerLanguageTag { get; set; }
    }
}

namespace Calrevel.Connect.Services.Requests.LoyaltyMemberPasswordReset
{
    public class InitiatePasswordResetRequest
    {
        public string Username { get; set; }
        public string EmailAddress { get; set; }
        public LoyaltyMemberPasswordResetEmailData EmailData { get; set; }
    }

    public class ValidatePasswordResetCodeRequest
    {
        public Guid ResetCode { get; set; }
    }

    public class CompletePasswordResetRequest
    {
        public Guid ResetCode { get; set; }
        public string MembershipId { get; set; }
        public string NewPassword { get; set; }
    }
}

namespace Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder
{
    public class SendUsernameReminderRequest
    {
        public string EmailAddress { get; set; }
        public string CustomerLanguageTag { get; set; }
    }
}

namespace Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder.Email
{
    // The reminder email's own requests; the proxy imports the namespace and uses none of them.
    internal static class NamespaceHolder
    {
    }
}

namespace Calrevel.Connect.Services.Requests.LoyaltyRewards
{
    public class GetManualRewardsForMemberRequest
    {
        public string MembershipId { get; set; }
    }

    public class GetManualRewardRequest
    {
        public int RecognitionId { get; set; }
        public string MembershipId { get; set; }
    }

    public class PurchaseManualRewardRequest
    {
        public string UserSessionId { get; set; }
        public int RecognitionId { get; set; }
        public string MembershipId { get; set; }
        public int Quantity { get; set; }
        public int? LoyaltyCinemaId { get; set; }
        public ManualRewardPurchaseConfirmationEmailData EmailData { get; set; }
    }
}

namespace Calrevel.Connect.Services.Requests.LoyaltyEmailChange
{
    public class InitiateLoyaltyEmailChangeRequest
    {
        public string MembershipId { get; set; }
        public string NewEmailAddress { get; set; }
        public LoyaltyEmailChangeEmailData EmailData { get; set; }
    }

    public class LoyaltyEmailChangeEmailData
    {
        public string VerificationUrlFormat { get; set; }
    }
}

namespace Calrevel.Connect.Services.Requests.OrderCancellation
{
    public class CancelOrderRequest
    {
        public string UserSessionId { get; set; }
    }
}
