/*
 * Sends booking lookups, searches and refunds to a REST booking service. All of them go through
 * MakeBookingRequest, which appends a fixed path from RestBookingUri to the base URI and sends the
 * request object via the JSON web client. Only the GetSingleBooking overload that takes a request
 * object checks the result code and throws on failure.
 */
using System;
using Calrevel.Web;
using DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class RestBookingService : IRestBookingService
    {
        private readonly Uri _bookingSvcUri;
        private readonly IJsonWebClient _jsonWebClient;

        public RestBookingService(Uri bookingSvcUri, IJsonWebClient jsonWebClient)
        {
            _bookingSvcUri = bookingSvcUri;
            _jsonWebClient = jsonWebClient;
        }

        public GetSingleBookingResponse GetSingleBooking(string transactionId, string cinemaId)
        {
            // Returns the reply unchecked, so a non-OK ResultCode reaches the caller inside the
            // response.
            return MakeBookingRequest<GetSingleBookingResponse>(RestBookingUri.GetSingleBooking, new GetSingleBookingRequest()
                                                                        {
                                                                            CalrevelTransNumber = transactionId,
                                                                            CinemaId = cinemaId
                                                                        });
        }
        
        public GetBookingsResponse GetBookings(string memberId, bool omitSessionDateFilter = false)
        { 
            var getBookingsRequest = new GetBookingsRequest
                                              {
                                                  MemberId = memberId,
                                              };
            
            if(!omitSessionDateFilter)
            {
                // Searches from one month before the local current time, formatted as yyyyMMdd.
                // AddMonths clamps to month end, so the 31st of a month that follows a 30-day
                // month maps to the 30th.
                getBookingsRequest.SessionDate = DateTime.Now.AddMonths(-1).ToString("yyyyMMdd");
                getBookingsRequest.AllBookingsFromSessionDate = true;   
            }

            return MakeBookingRequest<GetBookingsResponse>(RestBookingUri.GetBookings, getBookingsRequest);
        }

        public GetSingleBookingResponse GetSingleBooking(GetSingleBookingRequest request)
        {
           var response = MakeBookingRequest<GetSingleBookingResponse>(RestBookingUri.GetSingleBooking, request);
           
           // The numeric code is cast to ResultCode for the exception, which also names the
           // failing path.
           if(response.ResultCode != ResponseCodes.OK)
               throw new WebClientServiceFailedMethodException(RestBookingUri.GetSingleBooking, (ResultCode)response.ResultCode);

           return response;
        }

        public RefundBookingResponse RefundBooking(RefundBookingRequest request)
        {
           return MakeBookingRequest<RefundBookingResponse>(RestBookingUri.RefundBooking, request);
        }
        private T MakeBookingRequest<T>(string uri, object request)
        {
            return _jsonWebClient.MakeServiceRequest<T>(_bookingSvcUri + uri, request);
        }

        private static class RestBookingUri
        {
            public const string GetSingleBooking = "booking";
            public const string GetBookings = "booking/search";
            public const string RefundBooking = "booking/refund";
        }
    }
}
