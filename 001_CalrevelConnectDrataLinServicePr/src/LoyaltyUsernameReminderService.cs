/*
 * Passes username reminder requests unchanged to the shared REST loyalty client and returns its
 * response, with no validation or state of its own.
 */
using Calrevel.Connect.Services;
using Calrevel.Connect.Services.Requests.LoyaltyMemberUsernameReminder;
using Calrevel.Connect.Services.Responses.LoyaltyMemberUsernameReminder;
using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class LoyaltyUsernameReminderService : ILoyaltyUsernameReminderService
    {
        /// <summary>
        /// Not checked for null; a null client fails only when SendUsernameReminder is called.
        /// </summary>
        private readonly RestLoyaltyClient _connectApiLoyaltyClient;

        public LoyaltyUsernameReminderService(RestLoyaltyClient connectApiLoyaltyClient)
        {
            _connectApiLoyaltyClient = connectApiLoyaltyClient;
        }

        public SendUsernameReminderResponse SendUsernameReminder(SendUsernameReminderRequest request)
        {
            return _connectApiLoyaltyClient.SendUsernameReminder(request);
        }
    }
}
