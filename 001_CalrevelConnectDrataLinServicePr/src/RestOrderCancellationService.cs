/*
 * Carries order cancellation to the injected ticketing service: both CancelOrder overloads end in
 * one call that passes the user session id, and anything that call throws reaches the caller
 * unhandled.
 */
using Calrevel.Connect.Services;
using Calrevel.Connect.Services.Requests.OrderCancellation;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class RestOrderCancellationService : IOrderCancellationService
    {
        private readonly IRestTicketingService _restTicketingService;
        public RestOrderCancellationService(IRestTicketingService restTicketingService)
        {
            _restTicketingService = restTicketingService;
        }
    
        public void CancelOrder(CancelOrderRequest request)
        {
            _restTicketingService.CancelOrder(request.UserSessionId);
        }

        /// <summary>
        /// Wraps the bare id in a request so both overloads share one path.
        /// </summary>
        public void CancelOrder(string userSessionId)
        {
           CancelOrder(new CancelOrderRequest()
                          {
                             UserSessionId = userSessionId,
                          });
        }
    }
}
