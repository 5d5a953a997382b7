namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    using Calrevel.Connect.Services;
    using Calrevel.Connect.Services.Requests.LoyaltyRewards;
    using Calrevel.Connect.Services.Responses.LoyaltyRewards;
    using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

    /// <summary>
    /// Represents a connect api implementation of a loyalty reward service.
    /// </summary>
    public class LoyaltyRewardService : ILoyaltyRewardService
    {
        private readonly RestLoyaltyClient _connectApiLoyaltyClient;

        /// <summary>
        /// Initializes a new instance of the <see cref="LoyaltyRewardService"/> class.
        /// </summary>
        /// <param name="connectApiLoyaltyClient">
        /// The connect api loyalty client. 
        /// </param>
        public LoyaltyRewardService(RestLoyaltyClient connectApiLoyaltyClient)
        {
            this._connectApiLoyaltyClient = connectApiLoyaltyClient;
        }

        /// <summary>
        /// Retrieves all of the active manual rewards for a loyalty member. 
        /// </summary>
        /// <param name="request">
        /// The request. 
        /// </param>
        /// <returns>
        /// The <see cref="GetManualRewardsForMemberResponse"/>. 
        /// </returns>
        public GetManualRewardsForMemberResponse GetManualRewardsForMember(GetManualRewardsForMemberRequest request)
        {
            return this._connectApiLoyaltyClient.GetManualRewardsForMember(request);
        }

        /// <summary> 
        /// Gets a reward by rewardId 
        /// </summary> 
        /// <param name="request">The request</param> 
        /// <returns>The response</returns> 
        public GetManualRewardResponse GetManualReward(GetManualRewardRequest request)
        {
            return this._connectApiLoyaltyClient.GetManualReward(request);
        }

        /// <summary>
        /// Purchases a reward for a loyalty member
        /// </summary>
        /// <param name="request">
        /// The request. 
        /// </param>
        /// <returns>
        /// The <see cref="PurchaseManualRewardResponse"/>. 
        /// </returns>
        public PurchaseManualRewardResponse PurchaseManualReward(PurchaseManualRewardRequest request)
        {
            return this._connectApiLoyaltyClient.PurchaseManualReward(request);
        }
    }
}
