/*
 * Registers AutoMapper maps between Connect API types and the DrataLin service contract and data
 * types on the static Mapper. Requests map from Connect types to the service contracts, responses
 * and data types map back, and the loyalty member maps both ways through an adapter. Most maps end
 * with IgnoreAllNonExisting, which finds the map just created by searching the static Mapper's
 * type maps for the same source and destination pair. That is why every map here is created
 * through the static Mapper, so that search finds it; a pair it cannot find makes First throw.
 */
namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    using AutoMapper;

    using Calrevel.Connect.Loyalty;
    using Calrevel.Connect.Loyalty.Services;
    using Calrevel.Connect.Services.Requests.LoyaltyAccount;
    using Calrevel.Connect.Services.Requests.LoyaltyMemberActivation;
    using Calrevel.Connect.Services.Requests.LoyaltyMemberPasswordReset;
    using Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder;
    using Calrevel.Connect.Services.Requests.LoyaltyRewards;
    using Calrevel.Connect.Services.Responses.LoyaltyMemberActivation;
    using Calrevel.Connect.Services.Responses.LoyaltyMemberPasswordReset;
    using Calrevel.Connect.Services.Responses.LoyaltyMemberUsernameReminder;
    using Calrevel.Connect.Services.Responses.LoyaltyRewards;
    using Calrevel.Connect.Services.Responses.LoyaltyService;
    using Calrevel.Connect.DrataLin.ServiceProxy.ConnectServices;
    using Calrevel.Loyalty.Interpreter.DataTypes;
    using Calrevel.Web.Language;

    using DataTypes = global::DrataLin.DataTypes;
    using ServiceContracts = global::DrataLin.ServiceContracts;

    /// <summary>
    /// Groups the DrataLin proxy maps under the profile name "DrataLin.ServiceProxy"; the maps
    /// themselves go into the static Mapper configuration.
    /// </summary>
    public class ConnectApiMapperProfile : Profile
    {
        public override string ProfileName
        {
            get
            {
                return "DrataLin.ServiceProxy";
            }
        }

        /// <summary>
        /// AutoMapper calls this when the profile is added to its configuration. The loyalty maps
        /// are registered first, then the translation, concession, member, password reset, reward,
        /// username reminder, activation and print stream maps.
        /// </summary>
        protected override void Configure()
        {
            this.MapLoyaltyProfiles();

            Mapper.CreateMap<DataTypes.Translation, Translation>().IgnoreAllNonExisting();

            // The two ForMember calls come before IgnoreAllNonExisting, so RequiresPickup and
            // CanGetBarcode are already mapped onto the differently named IsGiftShopPickupOnly and
            // GenerateBarcodeOnSale when the unmapped member names are collected. They are
            // therefore not among the members that get ignored.
            Mapper.CreateMap<ServiceContracts.OData.ConcessionItem, ConcessionItem>()
                .ForMember(dest => dest.IsGiftShopPickupOnly, options => options.MapFrom(source => source.RequiresPickup))
                .ForMember(dest => dest.GenerateBarcodeOnSale, options => options.MapFrom(source => source.CanGetBarcode))
                .IgnoreAllNonExisting();
            Mapper.CreateMap<ServiceContracts.OData.ConcessionItemAlternate, ConcessionItemAlternate>().IgnoreAllNonExisting();
            Mapper.CreateMap<ServiceContracts.OData.ConcessionPackageChildItem, ConcessionPackageChildItem>().IgnoreAllNonExisting();

            // The converter builds the whole DrataLin member through
            // WcMemberTypeAdapter.WCMemberToSvcMember. A null source member gives null rather than
            // an empty object.
            Mapper.CreateMap<Calrevel.Loyalty.Interpreter.LoyaltyMember, DataTypes.LoyaltyMember>().IgnoreAllNonExisting()
           .ConvertUsing(lm => lm != null ? ServiceContracts.WcMemberTypeAdapter.WCMemberToSvcMember(lm, true) : null);

            Mapper.CreateMap<LoyaltyMemberPasswordResetEmailData, DataTypes.LoyaltyMemberPasswordResetEmailData>().IgnoreAllNonExisting();

            Mapper.CreateMap<InitiatePasswordResetRequest, ServiceContracts.InitiatePasswordResetRequest>().IgnoreAllNonExisting();
            Mapper.CreateMap<ValidatePasswordResetCodeRequest, ServiceContracts.ValidatePasswordResetCodeRequest>().IgnoreAllNonExisting();
            Mapper.CreateMap<CompletePasswordResetRequest, ServiceContracts.CompletePasswordResetRequest>().IgnoreAllNonExisting();

            Mapper.CreateMap<DataTypes.LoyaltyMemberPasswordResetCode, LoyaltyMemberPasswordResetCode>().IgnoreAllNonExisting();
            // This is the reverse of the member map above and goes through SVCMemberToWCMember.
            // Again, a null source gives null.
            Mapper.CreateMap<DataTypes.LoyaltyMember, Calrevel.Loyalty.Interpreter.LoyaltyMember>().IgnoreAllNonExisting()
                .ConvertUsing(lm => lm != null ? ServiceContracts.WcMemberTypeAdapter.SVCMemberToWCMember(lm) : null);

            Mapper.CreateMap<ServiceContracts.InitiatePasswordResetResponse, InitiatePasswordResetResponse>().IgnoreAllNonExisting();
            Mapper.CreateMap<ServiceContracts.ValidatePasswordResetCodeResponse, ValidatePasswordResetCodeResponse>().IgnoreAllNonExisting();
            Mapper.CreateMap<ServiceContracts.CompletePasswordResetResponse, CompletePasswordResetResponse>().IgnoreAllNonExisting();

            // These loyalty item maps, like the manual reward map, do not call
            // IgnoreAllNonExisting. Every destination member must therefore match a source member
            // by name, or it stays unconfigured rather than explicitly ignored.
            Mapper.CreateMap<DataTypes.Loyalty.ItemClass, ItemClass>();
            Mapper.CreateMap<DataTypes.Loyalty.ItemGroup, ItemGroup>();
            Mapper.CreateMap<DataTypes.Loyalty.RecognitionType, RecognitionType>();
            // ItemGroupType is not copied by name; it is passed through
            // ItemGroupTypeResolver.Resolve, and all other members match by name.
            Mapper.CreateMap<DataTypes.Loyalty.Item, Item>()
                .ForMember(dest => dest.ItemGroupType, opt => opt.MapFrom(src => ItemGroupTypeResolver.Resolve(src.ItemGroupType)));
            Mapper.CreateMap<DataTypes.Loyalty.Recognition, Recognition>().IgnoreAllNonExisting();

            Mapper.CreateMap<DataTypes.Loyalty.ManualReward, ManualReward>();
            Mapper.CreateMap<ManualRewardPurchaseConfirmationEmailData, DataTypes.Loyalty.ManualRewardPurchaseConfirmationEmailData>().IgnoreAllNonExisting();

            Mapper.CreateMap<GetManualRewardsForMemberRequest, ServiceContracts.Loyalty.GetManualRewardsForMemberRequest>().IgnoreAllNonExisting();
            Mapper.CreateMap<GetManualRewardRequest, ServiceContracts.Loyalty.GetManualRewardRequest>().IgnoreAllNonExisting();
            Mapper.CreateMap<PurchaseManualRewardRequest, ServiceContracts.Loyalty.PurchaseManualRewardRequest>().IgnoreAllNonExisting();

            Mapper.CreateMap<ServiceContracts.Loyalty.GetManualRewardsForMemberResponse, GetManualRewardsForMemberResponse>().IgnoreAllNonExisting();
            Mapper.CreateMap<ServiceContracts.Loyalty.GetManualRewardResponse, GetManualRewardResponse>().IgnoreAllNonExisting();
            Mapper.CreateMap<ServiceContracts.Loyalty.PurchaseManualRewardResponse, PurchaseManualRewardResponse>().IgnoreAllNonExisting();

            Mapper.CreateMap<SendUsernameReminderRequest, ServiceContracts.SendUsernameReminderRequest>().IgnoreAllNonExisting();
            Mapper.CreateMap<ServiceContracts.SendUsernameReminderResponse, SendUsernameReminderResponse>().IgnoreAllNonExisting();

            Mapper.CreateMap<SendLoyaltyActivationCodeRequest, ServiceContracts.SendLoyaltyActivationCodeRequest>().IgnoreAllNonExisting();
            Mapper.CreateMap<ServiceContracts.SendLoyaltyActivationCodeResponse, SendLoyaltyActivationCodeResponse>().IgnoreAllNonExisting();

            Mapper.CreateMap<ServiceContracts.ConcessionPrintStream, ConcessionPrintStream>()
                .IgnoreAllNonExisting();
        }

        /// <summary>
        /// Configure calls this first. The second pair maps between result types whose names differ
        /// in Active and Activate, matches members by name and ignores none.
        /// </summary>
        private void MapLoyaltyProfiles()
        {
            Mapper.CreateMap<LoyaltySignOutRequest, ServiceContracts.Loyalty.SignOutMemberRequest>().IgnoreAllNonExisting();
            Mapper.CreateMap<SetMemberToActiveOnOrderCompleteResult, SetMemberToActivateOnOrderCompleteResult>();
        }
    }
}
