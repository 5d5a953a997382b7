/*
 * Looks up a gift card balance with a GET to the REST data service and translates the reply into a
 * GiftCardBalanceResponse.
 */
using System;
using Calrevel.Connect.Services;
using Calrevel.Web;
using DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
    public class RestGiftCardService : IGiftCardService
    {
        /// <summary>
        /// Response code the service uses for success; any other value sets Succeeded to false.
        /// </summary>
        private const int SuccessCode = 0;
        private readonly IJsonWebClient _jsonWebClient;
        private readonly Uri _restDataSvcUri;

        public RestGiftCardService(IJsonWebClient jsonWebClient, Uri restDataSvcUri)
        {
            _jsonWebClient = jsonWebClient;
            _restDataSvcUri = restDataSvcUri;
        }

        public GiftCardBalanceResponse GetGiftCardBalance(GiftCardDetails giftCardDetails)
        {
            // The card number is escaped as one path segment, so characters such as "/" or "?"
            // stay part of the number.
            var requestUri = new Uri(_restDataSvcUri, string.Format("gift-cards/balance/{0}", Uri.EscapeDataString(giftCardDetails.CardNumber)));

            var result = _jsonWebClient.MakeServiceGetRequest<GetGiftCardBalanceResponse>(requestUri.ToString());

            // Card number, expiry and balance are copied even when Succeeded is false, so they
            // hold whatever the failed reply contained.
            return new GiftCardBalanceResponse
                       {
                           Succeeded = result.ResponseCode == SuccessCode,
                           CardNumber = result.CardNumber,
                           CardExpiry = result.CardExpiry,
                           BalanceInCents = result.BalanceInCents
                       };
        }
    }
}
