/*
 * Sends order operations as JSON to the ticketing backend: each public method hands its request to
 * MakeTicketRequest, which appends a relative path from RestTicketingUri to the injected base
 * address, and then decides from the reply whether to throw WebClientServiceFailedMethodException
 * or return it. No per-order state is held here; the two injected fields are the only state.
 * GetOrder is public but not declared on IRestTicketingService, so callers holding only the
 * interface cannot reach it.
 */
using System;
using Calrevel.Web;
using DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
   public class RestTicketingService : IRestTicketingService
   {
      private readonly Uri _ticketingSvcUri;
      private readonly IJsonWebClient _jsonWebClient;

      public RestTicketingService(Uri ticketingSvcUri, IJsonWebClient jsonWebClient)
      {
         _ticketingSvcUri = ticketingSvcUri;
         _jsonWebClient = jsonWebClient;
      }


       public void AddConcessions(AddConcessionsRequest addConcessionsRequest)
       {
           // The reply is read as the base Response type because only Result is checked; the whole
           // response goes into the exception, which takes its Result.
           var response = MakeTicketRequest<Response>(RestTicketingUri.AddConcessions, addConcessionsRequest);

           if (response.Result != ResultCode.Success)
           {
               throw new WebClientServiceFailedMethodException(RestTicketingUri.AddConcessions, response);
           }
       }

       public AddTicketsResponse AddTickets(AddTicketsRequest request)
      {
         // No Result check here: a failed call still returns, so callers must test Result before
         // using the reply.
         return MakeTicketRequest<AddTicketsResponse>(RestTicketingUri.AddTickets,
            request);
      }

      public RemoveTicketsResponse RemoveTickets(RemoveTicketsRequest request)
      {
         // Shares the "order/tickets" path with AddTickets; passing "DELETE" is the only thing
         // that tells the two apart.
         RemoveTicketsResponse response = MakeTicketRequest<RemoveTicketsResponse>(RestTicketingUri.RemoveTickets,
            request, "DELETE");

         if (response.Result != ResultCode.Success)
         {
            throw new WebClientServiceFailedMethodException(RestTicketingUri.RemoveTickets, response);
         }

         return response;
      }

       public GetOrderResponse GetOrder(GetOrderRequest request)
       {
           GetOrderResponse response = MakeTicketRequest<GetOrderResponse>(RestTicketingUri.GetOrder,
                                                             request);

           if (response.Result != ResultCode.Success)
           {
               // Passing response.Result or the whole response gives the same message, since the
               // Response constructor forwards its Result.
               throw new WebClientServiceFailedMethodException(RestTicketingUri.GetOrder, response.Result);
           }

           return response;
       }

      public SetSelectedSeatsResponse SetSelectedSeats(SetSelectedSeatsRequest request)
      {
         SetSelectedSeatsResponse response = MakeTicketRequest<SetSelectedSeatsResponse>(RestTicketingUri.SetSelectedSeats,
                                                                                  request);

         if (response.Result != ResultCode.Success)
         {
            throw new WebClientServiceFailedMethodException(RestTicketingUri.SetSelectedSeats, response.Result);
         }

         return response;
      }

      /// <summary>
      /// Same endpoint as SetSelectedSeats without the Result check, so a rejected seat choice
      /// comes back as a response instead of an exception.
      /// </summary>
      public SetSelectedSeatsResponse TrySetSelectedSeats(SetSelectedSeatsRequest request)
      {
         return MakeTicketRequest<SetSelectedSeatsResponse>(RestTicketingUri.SetSelectedSeats, request);
      }

      /// <summary>
      /// Posts to "order/payment", the same path CompleteZeroValueOrder uses; OrderPayment goes to
      /// the separate "order/paymentonly" path.
      /// </summary>
      public CompleteOrderResponse CompleteOrder(CompleteOrderRequest request)
      {
         CompleteOrderResponse response = MakeTicketRequest<CompleteOrderResponse>(RestTicketingUri.CompleteOrder,
                                                                                   request);

         if (response.Result != ResultCode.Success)
         {
            throw new WebClientServiceFailedMethodException(RestTicketingUri.CompleteOrder, response.Result);
         }

         return response;
      }

      public OrderPaymentResponse OrderPayment(OrderPaymentRequest request)
      {
          OrderPaymentResponse response = MakeTicketRequest<OrderPaymentResponse>(RestTicketingUri.OrderPayment,
                                                                                    request);

          // This endpoint reports failure through ResponseCode rather than Result. Only
          // UnexpectedError is treated as failure here; every other code returns normally.
          if (response.ResponseCode == ResponseCodes.UnexpectedError)
          {
              throw new WebClientServiceFailedMethodException(RestTicketingUri.OrderPayment, response.ResponseCode);
          }

          return response;
      }

      public void CancelOrder(string userSessionId)
      {
         // Only UserSessionId is set on the bare Request that cancellation sends.
         var response = MakeTicketRequest<Response>(RestTicketingUri.CancelOrder,
            new Request()
            {
               UserSessionId = userSessionId
            });

         if (response.Result != ResultCode.Success)
         {
            throw new WebClientServiceFailedMethodException(RestTicketingUri.CancelOrder, response);
         }
      }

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
       public void CompleteZeroValueOrder(string userSessionId, string customerName, string customerEmail,
           string customerPhone, string customerZipCode, bool useAlternateLang, string userLanguage = null)
       {
                 // Sends a CompleteOrderRequest with a payment of 0 cents to the same path as
                 // CompleteOrder, but reads the reply as the base Response since only Result is
                 // checked.
                 var response = MakeTicketRequest<Response>(RestTicketingUri.CompleteOrder,
                    new CompleteOrderRequest()
                    {
                       UserSessionId = userSessionId,
                       PaymentInfo = new global::DrataLin.DataTypes.PaymentInfo() {PaymentValueCents = 0},
                       CustomerEmail = customerEmail,
                       CustomerName = customerName,
                       CustomerPhone = customerPhone,
                       CustomerZipCode = customerZipCode,
                       UseAlternateLanguage = useAlternateLang,
                       CustomerLanguageTag = userLanguage
                    });

                if (response.Result != ResultCode.Success)
                {
                    throw new WebClientServiceFailedMethodException(RestTicketingUri.CompleteOrder, response);
                }
            }

        #region application-specific json methods

       /// <summary>
       /// Joins base and path by string concatenation; method stays null unless given, and only
       /// RemoveTickets gives one, so what verb null means is left to IJsonWebClient.
       /// </summary>
       private T MakeTicketRequest<T>(string uri, Object request, string method = null)
       {
           return _jsonWebClient.MakeServiceRequest<T>(_ticketingSvcUri + uri, request, method);
       }
       
        /// <summary>
        /// Relative paths appended to the base address; the same strings name the endpoint in
        /// exception messages, so a failed seat call reads "order/seats failed with error code:
        /// ...".
        /// </summary>
        private static class RestTicketingUri
        {
            public const string GetOrder = "order";
            public const string CancelOrder = "order/cancel";
            public const string AddConcessions = "order/concessions";
            public const string AddTickets = "order/tickets";
            public const string RemoveTickets = "order/tickets";
            public const string CompleteOrder = "order/payment";
            public const string OrderPayment = "order/paymentonly";
            public const string SetSelectedSeats = "order/seats";
        }

        #endregion
   }
}
