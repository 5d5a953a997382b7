/*
 * Signs a loyalty member out by passing the Connect sign-out request to the shared
 * RestLoyaltyClient. The service adds no state or checks of its own.
 */
namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    using Calrevel.Connect.Services;
    using Calrevel.Connect.Services.Requests.LoyaltyAccount;
    using Calrevel.Connect.Services.Responses.LoyaltyService;
    using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

    /// <summary>
    /// The loyalty account service.
    /// </summary>
    public class LoyaltyAccountService : ILoyaltyAccountService
    {
        private readonly RestLoyaltyClient _connectApiLoyaltyClient;

        public LoyaltyAccountService(RestLoyaltyClient connectApiLoyaltyClient)
        {
            this._connectApiLoyaltyClient = connectApiLoyaltyClient;
        }

        /// <summary>
        /// The sign out.
        /// </summary>
        /// <param name="request">The sign out request.</param>
        public void SignOut(LoyaltySignOutRequest request)
        {
            // Nothing is returned, so the caller learns of a failure only from whatever the client
            // throws.
            this._connectApiLoyaltyClient.SignOutMember(request);
        }

    }
}
