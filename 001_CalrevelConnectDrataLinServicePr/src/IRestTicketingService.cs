using DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
   /// <summary>
   /// Order operations against the ticketing backend. In RestTicketingService, AddTickets and
   /// TrySetSelectedSeats return failed responses, OrderPayment throws only on UnexpectedError,
   /// and the other calls throw WebClientServiceFailedMethodException.
   /// </summary>
   public interface IRestTicketingService
   {
       void AddConcessions(AddConcessionsRequest addConcessionsRequest);
       void CancelOrder(string userSessionId);

       /// <summary>
       /// Completes a zero value order (i.e. a zero value amount of tickets still need to be purchased) 
       /// </summary>
       /// <param name="userSessionId">UserSessionId of order</param>
       /// <param name="customerName">Customer's name</param>
       /// <param name="customerEmail">Customer's email</param>
       /// <param name="customerPhone">Customer's phone (not currently used)</param>
       /// <param name="customerZipCode">Customer's zip code (not currently used)</param>
       /// <param name="useAlternateLang">Whether to use the alt_lang</param>
       /// <param name="userLanguage">Customer's language preference</param>
       void CompleteZeroValueOrder(string userSessionId, string customerName, string customerEmail, string customerPhone,
           string customerZipCode, bool useAlternateLang, string userLanguage = null);
       AddTicketsResponse AddTickets(AddTicketsRequest request);
       RemoveTicketsResponse RemoveTickets(RemoveTicketsRequest request);
       SetSelectedSeatsResponse SetSelectedSeats(SetSelectedSeatsRequest request);
       /// <summary>
       /// Returns a failed response to the caller instead of throwing, so seat selection can be
       /// retried.
       /// </summary>
       SetSelectedSeatsResponse TrySetSelectedSeats(SetSelectedSeatsRequest request);
       CompleteOrderResponse CompleteOrder(CompleteOrderRequest request);
       OrderPaymentResponse OrderPayment(OrderPaymentRequest request);
   }
}
