// Stand-in for the host platform's service API (Calrevel.Connect.Loyalty), which is not in this
// repository: the loyalty models and services of the platform.
using System;
using System.Collections.Generic;
using Calrevel.Loyalty.Interpreter;

namespace Calrevel.Connect.Loyalty
{
    public class GiftShopPurchase
    {
        public GiftShopPurchase(string transactionId, string cinemaId)
        {
            TransactionId = transactionId;
            CinemaId = cinemaId;
        }

        public string TransactionId { get; }
        public string CinemaId { get; }
        public GiftShopPurchaseItem[] PurchaseItems { get; set; }
    }

    public class GiftShopPurchaseItem
    {
        public string Description { get; set; }
        public string DescriptionAlt { get; set; }
        public int ItemCost { get; set; }
        public int Quantity { get; set; }
        public string Recipient { get; set; }
        public bool IsGift { get; set; }
        public string ItemId { get; set; }
        public int SequenceNumber { get; set; }
        public bool CanDownload { get; set; }
        public string ShippingMethodCode { get; set; }
        public bool IsPickupOnly { get; set; }
    }

    public class LoyaltyMemberPasswordResetEmailData
    {
        public string InternetTicketingResetPasswordUrlFormat { get; set; }
        public string InternetTicketingHomeUrl { get; set; }
        public string CustomerLanguageTag { get; set; }
    }

    public class LoyaltyMemberPasswordResetCode
    {
        public string MembershipId { get; set; }
        public Guid ResetCode { get; set; }
        public DateTime DateCreated { get; set; }
    }

    public class ManualRewardPurchaseConfirmationEmailData
    {
        public string AdditionalCollectionInstructions { get; set; }
        public string CustomerLanguageTag { get; set; }
    }
}

namespace Calrevel.Connect.Loyalty.Services
{
    public class SetMemberToActivateOnOrderCompleteResult
    {
        public bool Success { get; set; }
        public bool UsernameAlreadyExists { get; set; }
        public bool MemberAlreadyExists { get; set; }
    }

    public interface ILoyaltyMembershipOrderService
    {
        void AddLoyaltyActivateConcessionItem(ConcessionItem activateConcessionItem);

        SetMemberToActivateOnOrderCompleteResult SetMemberToActivateOnOrderComplete(LoyaltyMember member);

        LoyaltyAccountActivationResult CompleteZeroValueLoyaltyActivationOrder(LoyaltyMember member, string userLanguageIETFCode);

        void AddLoyaltyRenewalConcessionItem(ConcessionItem renewalItem, LoyaltyItem renewalRecognition);

        LoyaltyAccountRenewalResult CompleteZeroValueRenewalOrder(LoyaltyMember loyaltyMemberForRenewal, string userLanguageIETFCode);
    }

    public class LoyaltyAccountActivationResult
    {
        public LoyaltyMember LoyaltyMember { get; set; }
    }

    public class LoyaltyAccountRenewalResult
    {
        public LoyaltyMember UpdatedLoyaltyMember { get; set; }
    }

    public interface ILoyaltyMemberRecognitionService
    {
        IEnumerable<Concession> GetMemberConcessionRecognitions(LoyaltyMember loyaltyMember, GetConcessionListFilters filters = null);

        IEnumerable<Discount> GetMemberDiscountRecognitions(LoyaltyMember loyaltyMember);
    }

    public class GetConcessionListFilters
    {
    }
}
