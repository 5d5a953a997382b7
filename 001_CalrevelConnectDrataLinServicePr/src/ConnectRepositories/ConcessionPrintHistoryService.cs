/*
 * Fetches the print streams already produced for one concession line item in a transaction. The
 * cinema, transaction number, item id, item sequence and user session id go unchanged to a
 * RestDataServiceClient that the constructor builds from the given URI and JSON web client.
 */
namespace Calrevel.Connect.DrataLin.ServiceProxy.ConnectRepositories
{
    using System;
    using System.Collections.Generic;

    using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

    public class ConcessionPrintHistoryService
    {
        private readonly RestDataServiceClient _restDataServiceClient;

        public ConcessionPrintHistoryService(Uri restDataServiceUri, Calrevel.Web.IJsonWebClient jsonWebClient)
        {
            this._restDataServiceClient = new RestDataServiceClient(restDataServiceUri, jsonWebClient);
        }

        public IEnumerable<ConcessionPrintStream> GetHistoricalPrintStreamsForItem(string cinemaId, int calrevelTransactionNumber, string itemId, int itemSequence, string userSessionId)
        {
            return _restDataServiceClient.GetConcessionPrintStreams(cinemaId, calrevelTransactionNumber, itemId, itemSequence, userSessionId);
        }
    }
}
