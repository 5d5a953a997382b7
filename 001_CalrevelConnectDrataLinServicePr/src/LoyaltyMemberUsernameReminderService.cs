namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    using Calrevel.Connect.Services;
    using Calrevel.Connect.Services.Exceptions;
    using Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder;
    using Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder.Email;
    using Calrevel.Connect.Services.Responses.LoyaltyMemberUsernameReminder;
    using Calrevel.Connect.Services.Responses.LoyaltyMemberUsernameReminder.Email;
    using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

    /// <summary>
    /// Represents a loyalty member username reminder service.
    /// </summary>
    public class LoyaltyMemberUsernameReminderService : ILoyaltyMemberUsernameReminderService
    {
        private readonly RestLoyaltyClient _connectApiLoyaltyClient;

        /// <summary>
        /// Initializes a new instance of the <see cref="LoyaltyMemberUsernameReminderService"/> class.
        /// </summary>
        /// <param name="connectApiLoyaltyClient">
        /// The client used to call the Connect API. 
        /// </param>
        public LoyaltyMemberUsernameReminderService(RestLoyaltyClient connectApiLoyaltyClient)
        {
            this._connectApiLoyaltyClient = connectApiLoyaltyClient;
        }

        /// <summary>
        /// Sends a username reminder to a loyalty member.
        /// </summary>
        /// <param name="request">
        /// The request.
        /// </param>
        /// <returns>
        /// The <see cref="SendUsernameReminderResponse"/>.
        /// </returns>
        public SendUsernameReminderResponse SendUsernameReminder(SendUsernameReminderRequest request)
        {
            return this._connectApiLoyaltyClient.SendUsernameReminder(request);
        }
    }
}
