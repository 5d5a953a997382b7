// Stand-in for the maker's loyalty engine library (Calrevel.Loyalty.Interpreter), which is not
// in this repository: the member types that 003's WcMemberTypeAdapter and 001 read and write.
using System;
using System.Collections.Generic;

namespace Calrevel.Loyalty.Interpreter
{
    public class LoyaltyMember
    {
        public string CardNumber { get; set; }
        public string Pin { get; set; }
        public string Email { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }
        public string FullName { get; set; }
        public string MemberID { get; set; }
        public string MobilePhone { get; set; }
        public string HomePhone { get; set; }
        public string Address1 { get; set; }
        public string City { get; set; }
        public string ClubID { get; set; }
        public DateTime DateOfBirth { get; set; }
        public int EducationLevel { get; set; }
        public string Gender { get; set; }
        public int HouseholdIncome { get; set; }
        public string MiddleName { get; set; }
        public string Password { get; set; }
        public int PersonsInHousehold { get; set; }
        public bool SendNewsletter { get; set; }
        public string State { get; set; }
        public string Status { get; set; }
        public string Suburb { get; set; }
        public string UserName { get; set; }
        public string ZipCode { get; set; }
        public int PickupComplex { get; set; }
        public int PreferredComplex { get; set; }
        public bool WishToReceiveSMS { get; set; }
        public bool ContactByThirdParty { get; set; }
        public string ClubName { get; set; }
        public DateTime ExpiryDate { get; set; }
        public string WorkZipCode { get; set; }
        public bool GiftCard { get; set; }
        public decimal GiftCardBalance { get; set; }
        public string OccupationId { get; set; }
        public string MaritalStatus { get; set; }
        public string MailingFrequency { get; set; }
        public string MemberItemId { get; set; }
        public int MemberLevelId { get; set; }
        public string MemberLevelName { get; set; }
        public string ExternalID { get; set; }
        public string NationalID { get; set; }
        public string PushToken { get; set; }
        public string PushPlatform { get; set; }
        public bool IsAnonymous { get; set; }
        public List<PreferredComplex> PreferredComplexList { get; set; } = new List<PreferredComplex>();
        public List<Favourite> PreferenceList { get; set; } = new List<Favourite>();
        public List<Favourite> GenreList { get; set; } = new List<Favourite>();
        public List<LoyaltyCard> CardList { get; set; } = new List<LoyaltyCard>();
        public List<BalanceType> BalanceList { get; set; } = new List<BalanceType>();
        public List<ExpiryPoints> ExpiryPointsList { get; set; } = new List<ExpiryPoints>();
        public List<LoyaltyMembership> Memberships { get; set; } = new List<LoyaltyMembership>();
    }

    public class LoyaltyMembership
    {
        public string Id { get; set; }
        public string ClubId { get; set; }
        public string CardNumber { get; set; }
        public string ClubName { get; set; }
        public DateTime ExpiryDate { get; set; }
    }

    public class BalanceType
    {
        public BalanceType(string balanceTypeID, string name, string nameAlt, decimal lifetimePointsBalanceDisplay, decimal pointsRemaining, string message, bool isDefault)
        {
            BalanceTypeID = balanceTypeID;
            Name = name;
            NameAlt = nameAlt;
            LifetimePointsBalanceDisplay = lifetimePointsBalanceDisplay;
            PointsRemaining = pointsRemaining;
            Message = message;
            IsDefault = isDefault;
        }

        public string BalanceTypeID { get; }
        public string Name { get; }
        public string NameAlt { get; }
        public decimal LifetimePointsBalanceDisplay { get; }
        public decimal PointsRemaining { get; }
        public string Message { get; }
        public bool IsDefault { get; }
        public decimal? RedemptionRate { get; set; }
        public IEnumerable<Translation> NameTranslations { get; set; }
    }

    public class Translation
    {
        public string LanguageCode { get; set; }
        public string Text { get; set; }
    }

    public class PreferredComplex
    {
        public string ComplexID { get; set; }
        public bool IsFavourite { get; set; }
    }

    public class Favourite
    {
        public string FavouriteID { get; set; }
    }

    public class LoyaltyCard
    {
        public string CardNumber { get; set; }
    }

    public class ExpiryPoints
    {
        public decimal PointsExpiring { get; set; }
        public DateTime ExpireOn { get; set; }
        public int BalanceTypeId { get; set; }
    }
}
