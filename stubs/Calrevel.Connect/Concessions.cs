// Stand-in for the host platform's service API (Calrevel.Connect), which is not in this repository:
// the concession models the platform reads.
using System;
using System.Collections.Generic;
using Calrevel.Web.Language;

namespace Calrevel.Connect
{
    public class ConcessionItem
    {
        public string Id { get; set; }
        public string HeadOfficeItemCode { get; set; }
        public string Description { get; set; }
        public string DescriptionAlt { get; set; }
        public string ExtendedDescription { get; set; }
        public string ExtendedDescriptionAlt { get; set; }
        public int PriceInCents { get; set; }
        public bool IsGiftShopPickupOnly { get; set; }
        public bool GenerateBarcodeOnSale { get; set; }
        public string ShippingMethod { get; set; }
        public bool RestrictToLoyalty { get; set; }
        public string LoyaltyDiscountCode { get; set; }
        public int RecognitionMaxQuantity { get; set; }
        public decimal RecognitionPointsCost { get; set; }
        public bool IsRecognitionOnly { get; set; }
        public int RecognitionId { get; set; }
        public int RecognitionSequenceNumber { get; set; }
        public DateTime? RecognitionExpiryDate { get; set; }
        public int RedeemableType { get; set; }
        public ICollection<Translation> DescriptionTranslations { get; set; }
        public ICollection<ConcessionItemAlternate> AlternateItems { get; set; }
        public ICollection<ConcessionPackageChildItem> PackageChildItems { get; set; }
    }

    public class ConcessionItemAlternate
    {
        public string Id { get; set; }
        public string HeadOfficeItemCode { get; set; }
        public string Description { get; set; }
        public string DescriptionAlt { get; set; }
        public int PriceInCents { get; set; }
        public ICollection<Translation> DescriptionTranslations { get; set; }
    }

    public class ConcessionPackageChildItem
    {
        public string Id { get; set; }
        public int Quantity { get; set; }
        public string PackageKey { get; set; }
        public string HeadOfficeItemCode { get; set; }
        public string Description { get; set; }
        public string DescriptionAlt { get; set; }
        public ICollection<Translation> DescriptionTranslations { get; set; }
        public ICollection<ConcessionItemAlternate> AlternateItems { get; set; }
    }

    public class ConcessionPrintStream
    {
        public int Id { get; set; }
        public int ItemSequence { get; set; }
        public string PrintStream { get; set; }
        public string DocumentType { get; set; }
        public string ItemCode { get; set; }
        public string CinemaId { get; set; }
    }
}
