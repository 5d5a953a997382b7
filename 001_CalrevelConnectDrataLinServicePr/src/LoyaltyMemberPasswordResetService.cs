namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    using Calrevel.Connect.Services;
    using Calrevel.Connect.Services.Exceptions;
    using Calrevel.Connect.Services.Requests.LoyaltyMemberPasswordReset;
    using Calrevel.Connect.Services.Responses.LoyaltyMemberPasswordReset;
    using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

    /// <summary>
    /// Represents a connect api implementation of a loyalty member password reset service.
    /// </summary>
    public class LoyaltyMemberPasswordResetService : ILoyaltyMemberPasswordResetService
    {
        private readonly RestLoyaltyClient _connectApiLoyaltyClient;

        /// <summary>
        /// Initializes a new instance of the <see cref="LoyaltyMemberPasswordResetService"/> class.
        /// </summary>
        /// <param name="connectApiLoyaltyClient">
        /// The client used to call the Connect API. 
        /// </param>
        public LoyaltyMemberPasswordResetService(RestLoyaltyClient connectApiLoyaltyClient)
        {
            this._connectApiLoyaltyClient = connectApiLoyaltyClient;
        }

        /// <summary>
        /// Initiates a password reset for the loyalty member associated with the specified member id.
        /// </summary>
        /// <param name="request">
        /// The initiate password reset request
        /// </param>
        /// <returns>
        /// The <see cref="InitiatePasswordResetResponse"/>.
        /// </returns>
        public InitiatePasswordResetResponse InitiatePasswordReset(InitiatePasswordResetRequest request)
        {
            return this._connectApiLoyaltyClient.InitiatePasswordReset(request);
        }

        /// <summary>
        /// Validates a password reset code.
        /// </summary>
        /// <param name="request">
        /// The validate password reset code request. 
        /// </param>
        /// <returns>
        /// The <see cref="ValidatePasswordResetCodeResponse"/>.
        /// </returns>
        public ValidatePasswordResetCodeResponse ValidatePasswordResetCode(ValidatePasswordResetCodeRequest request)
        {
            return this._connectApiLoyaltyClient.ValidatePasswordResetCode(request);
        }

        /// <summary>
        /// Completes a password reset for a loyalty member.
        /// </summary>
        /// <param name="request">
        /// The complete password reset request. 
        /// </param>
        /// <returns>
        /// The <see cref="CompletePasswordResetResponse"/>.
        /// </returns>
        public CompletePasswordResetResponse CompletePasswordReset(CompletePasswordResetRequest request)
        {
            return this._connectApiLoyaltyClient.CompletePasswordReset(request);
        }
    }
}
