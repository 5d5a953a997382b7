// Stand-in for the host platform's service API (Calrevel.Connect.Services.Responses), which is not
// in this repository: the platform's responses that the proxies fill from the service contracts.
using System.Collections.Generic;
using Calrevel.Connect.Loyalty;
using Calrevel.Loyalty.Interpreter;
using Calrevel.Loyalty.Interpreter.DataTypes;

namespace Calrevel.Connect.Services.Responses.LoyaltyMemberActivation
{
    public class SendLoyaltyActivationCodeResponse
    {
        public bool Success { get; set; }
        public bool MemberNotFound { get; set; }
        public bool UniqueMemberCannotBeIdentified { get; set; }
        public bool NoActivationRequiredForUser { get; set; }
    }
}

namespace Calrevel.Connect.Services.Responses.LoyaltyMemberPasswordReset
{
    public class InitiatePasswordResetResponse
    {
        public LoyaltyMemberPasswordResetCode PasswordResetCode { get; set; }
        public LoyaltyMember Member { get; set; }
        public bool MemberNotFound { get; set; }
        public bool UniqueMemberCannotBeIdentified { get; set; }
    }

    public class ValidatePasswordResetCodeResponse
    {
        public LoyaltyMember Member { get; set; }
        public bool IsResetCodeValid { get; set; }
    }

    public class CompletePasswordResetResponse
    {
        public LoyaltyMember Member { get; set; }
        public bool IsResetCodeValid { get; set; }
    }
}

namespace Calrevel.Connect.Services.Responses.LoyaltyMemberUsernameReminder
{
    public class SendUsernameReminderResponse
    {
        public bool Success { get; set; }
        public bool MemberNotFound { get; set; }
        public bool UniqueMemberCannotBeIdentified { get; set; }
    }
}

namespace Calrevel.Connect.Services.Responses.LoyaltyMemberUsernameReminder.Email
{
    // The reminder email's own responses; the proxy imports the namespace and uses none of them.
    internal static class NamespaceHolder
    {
    }
}

namespace Calrevel.Connect.Services.Responses.LoyaltyRewards
{
    public class GetManualRewardsForMemberResponse
    {
        public IList<ManualReward> Rewards { get; set; }
        public IList<RecognitionType> RecognitionTypes { get; set; }
        public IList<ItemClass> ItemClasses { get; set; }
        public IList<ItemGroup> ItemGroups { get; set; }
    }

    public class GetManualRewardResponse
    {
        public ManualReward Reward { get; set; }
    }

    public class PurchaseManualRewardResponse
    {
        public bool PurchaseSuccessful { get; set; }
        public ManualReward UpdatedReward { get; set; }
        public LoyaltyMember UpdatedMember { get; set; }
        public bool InsufficientPoints { get; set; }
        public bool RecognitionNotFound { get; set; }
        public bool RecognitionNoLongerAvailable { get; set; }
    }
}

namespace Calrevel.Connect.Services.Responses.LoyaltyEmailChange
{
    public class InitiateLoyaltyEmailChangeResponse
    {
        public bool Success { get; set; }
        public string VerificationCode { get; set; }
    }
}

namespace Calrevel.Connect.Services.Responses.LoyaltyService
{
    public class SetMemberToActiveOnOrderCompleteResult
    {
        public bool Success { get; set; }
        public bool UsernameAlreadyExists { get; set; }
        public bool MemberAlreadyExists { get; set; }
    }
}
