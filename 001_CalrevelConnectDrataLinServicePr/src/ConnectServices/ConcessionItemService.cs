/*
 * Lists the concession items offered at a cinema by calling the REST data service. The constructor
 * builds its own RestDataServiceClient from the URI and JSON web client, and keeps the session
 * service and client identifiers that each call needs.
 */
namespace Calrevel.Connect.DrataLin.ServiceProxy.ConnectServices
{
    using System;
    using System.Collections.Generic;

    using Calrevel.Connect.Services;
    using Calrevel.Connect.DrataLin.ServiceProxy.PublicApiClients;

    using DrataLin.ServiceProxy;

    public class ConcessionItemService : IConcessionItemService
    {
        private readonly RestDataServiceClient _restDataServiceClient;
        private readonly IUserSessionService _userSessionService;
        private readonly IClientApplicationIdentifiers _clientApplicationIdentifiers;

        public ConcessionItemService(
            Uri restDataServiceUri,
            Calrevel.Web.IJsonWebClient jsonWebClient,
            IUserSessionService userSessionService,
            IClientApplicationIdentifiers clientApplicationIdentifiers)
        {
            this._restDataServiceClient = new RestDataServiceClient(restDataServiceUri, jsonWebClient);
            this._userSessionService = userSessionService;
            this._clientApplicationIdentifiers = clientApplicationIdentifiers;
        }

        public IEnumerable<ConcessionItem> GetAllConcessionsForCinema(Cinema cinema)
        {
            // The client id and the current user session id are read again on every call, so a
            // change of session is picked up. A null cinema throws on reading ID before any
            // request is made.
            return this._restDataServiceClient.GetConcessionsForCinema(cinema.ID, this._clientApplicationIdentifiers.ClientId, this._userSessionService.GetUserSessionId());
        }
    }
}
