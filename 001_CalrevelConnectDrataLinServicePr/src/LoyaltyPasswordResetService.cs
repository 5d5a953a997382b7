/*
 * Exposes the three loyalty password reset steps (start a reset, validate a reset code, complete
 * the reset) by passing each request straight to the shared REST loyalty client and returning its
 * response unchanged. No state is held between the calls, so the order of the steps is not
 * enforced here and is left to the caller and the remote service.
 */
using Calrevel.Connect.Services;
using Calrevel.Connect.Services.Requests.LoyaltyMemberPasswordReset;
using Calrevel.Connect.Services.Responses.LoyaltyMemberPasswordReset;
using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class LoyaltyPasswordResetService : ILoyaltyPasswordResetService
    {
        /// <summary>
        /// This injected client does the work for all three steps. It is not checked for null, so a
        /// null client fails only when a method is first called.
        /// </summary>
        private readonly RestLoyaltyClient _connectApiLoyaltyClient;

        public LoyaltyPasswordResetService(RestLoyaltyClient connectApiLoyaltyClient)
        {
            _connectApiLoyaltyClient = connectApiLoyaltyClient;
        }

        public InitiatePasswordResetResponse InitiatePasswordReset(InitiatePasswordResetRequest passwordResetRequest)
        {
            return _connectApiLoyaltyClient.InitiatePasswordReset(passwordResetRequest);
        }

        public ValidatePasswordResetCodeResponse ValidatePasswordResetCode(ValidatePasswordResetCodeRequest validatePasswordResetCodeRequest)
        {
            return _connectApiLoyaltyClient.ValidatePasswordResetCode(validatePasswordResetCodeRequest);
        }

        public CompletePasswordResetResponse CompletePasswordReset(CompletePasswordResetRequest completePasswordResetRequest)
        {
            return _connectApiLoyaltyClient.CompletePasswordReset(completePasswordResetRequest);
        }
    }
}
