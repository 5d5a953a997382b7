/*
 * Fetches the ticket types for one cinema session with a JSON GET to a URL built under the data
 * service base address.
 */
using System;
using Calrevel.Connect.Services;
using Calrevel.Web;
using DrataLin.ServiceContracts;

namespace Calrevel.Connect.DrataLin.ServiceProxy
{
   public class RestTicketTypeService : ITicketTypeService
   {
      private readonly IJsonWebClient _jsonWebClient;
      private readonly Uri _restDataSvcUri;

      public RestTicketTypeService(IJsonWebClient jsonWebClient, Uri restDataSvcUri)
      {
         _jsonWebClient = jsonWebClient;
         _restDataSvcUri = restDataSvcUri;
      }

       public GetTicketTypesResponse GetTicketTypes(string cinemaId, string sessionId, string salesChannel,
           string userSessionId)
       {
           var url = new Uri(_restDataSvcUri,
                             string.Format(
                                 "cinemas/{0}/sessions/{1}/tickets?salesChannelFilter={2}&userSessionId={3}&overrideSalesChannelWithIni=false",
                                 cinemaId, sessionId, salesChannel, userSessionId));
           return _jsonWebClient.MakeServiceGetRequest<GetTicketTypesResponse>(url.ToString());
       }

   }
}
