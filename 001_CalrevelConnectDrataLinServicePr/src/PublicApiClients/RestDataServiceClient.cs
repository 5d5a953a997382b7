/*
 * Fetches concession data for a cinema from a REST data service and converts the service contract
 * objects into the caller's ConcessionItem and ConcessionPrintStream types. Each method resolves a
 * relative path against the base URI, appends query-string parameters, issues a GET through the
 * injected JSON web client, and projects the response collection with AutoMapper.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AutoMapper;
using Calrevel.Connect.Services;
using Calrevel.Web;
using Calrevel.Web.Utilities;
using DrataLin.ServiceContracts;
using DrataLin.ServiceContracts.Data;

namespace Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients
{
    internal class RestDataServiceClient
    {
        private readonly Uri _restDataServiceUri;
        private readonly IJsonWebClient _jsonWebClient;

        internal RestDataServiceClient(Uri restDataServiceUri, IJsonWebClient jsonWebClient)
        {
            _restDataServiceUri = restDataServiceUri;
            _jsonWebClient = jsonWebClient;
        }

        public IEnumerable<ConcessionItem> GetConcessionsForCinema(string cinemaId, string clientId, string userSessionId)
        {
            var uri = new Uri(_restDataServiceUri, "concession-items");
            uri = uri.SetQueryStringParameter("cinemaId", cinemaId).SetQueryStringParameter("clientId", clientId).SetQueryStringParameter("userSessionId", userSessionId);

            var concessionsResult = _jsonWebClient.MakeServiceGetRequest<GetConcessionItemsResponse>(uri.ToString());

            // The Select is lazy, so each item is mapped only when the result is enumerated, and
            // again on every enumeration. The HTTP request itself has already completed by then.
            return concessionsResult.ConcessionItems.Select(c => Mapper.Map<global::DrataLin.ServiceContracts.OData.ConcessionItem, ConcessionItem>(c, new ConcessionItem()));
        }

        public IEnumerable<ConcessionPrintStream> GetConcessionPrintStreams(string cinemaId, int calrevelTransId, string itemCode, int sequenceNumber, string userSessionId)
        {
            var uri = new Uri(_restDataServiceUri, "concession-print-streams");
            uri = uri.SetQueryStringParameter("cinemaId", cinemaId)
                     .SetQueryStringParameter("calrevelTransId", calrevelTransId.ToString())
                     .SetQueryStringParameter("itemCode", itemCode)
                     .SetQueryStringParameter("sequenceNumber", sequenceNumber.ToString())
                     .SetQueryStringParameter("userSessionId", userSessionId);

            var printStreams = _jsonWebClient.MakeServiceGetRequest<GetConcessionPrintStreamsResponse>(uri.ToString());
            return printStreams.ConcessionPrintStreams.Select(c => Mapper.Map<global::DrataLin.ServiceContracts.ConcessionPrintStream, ConcessionPrintStream>(c, new ConcessionPrintStream()));

        }
    }
}
