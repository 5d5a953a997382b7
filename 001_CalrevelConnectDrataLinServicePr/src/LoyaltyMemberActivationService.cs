namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    using Calrevel.Connect.Services;
    using Calrevel.Connect.Services.Requests.LoyaltyMemberActivation;
    using Calrevel.Connect.Services.Responses.LoyaltyMemberActivation;
    using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

    /// <summary>
    /// Thin wrapper that gives the loyalty client the member activation service interface.
    /// </summary>
    public class LoyaltyMemberActivationService : ILoyaltyMemberActivationService
    {
        private readonly RestLoyaltyClient _connectApiLoyaltyClient;

        public LoyaltyMemberActivationService(RestLoyaltyClient connectApiLoyaltyClient)
        {
            this._connectApiLoyaltyClient = connectApiLoyaltyClient;
        }

        /// <summary>
        /// Sends the loyalty activation code to the loyalty member that is associated with the supplied loyalty member id.
        /// </summary>
        /// <param name="request">The request</param>
        /// <returns>The response</returns>
        public SendLoyaltyActivationCodeResponse SendLoyaltyActivationCode(SendLoyaltyActivationCodeRequest request)
        {
            return this._connectApiLoyaltyClient.SendLoyaltyActivationCode(request);
        }
    }
}
