/*
 * Reads sessions from an OData service, starting each query from the 'GetNowShowingSessions'
 * service operation. A query is narrowed on the server by a site group query option, or in memory
 * by a set of cinema IDs. Each call builds a fresh query, and nothing is sent until the result is
 * enumerated.
 */
using System;
using System.Collections.Generic;
using System.Data.Services.Client;
using System.Linq;
using Calrevel.Connect.Services;
using Calrevel.Web.Domain;
using Calrevel.Web.Repository;

namespace Calrevel.Connect.DrataLin.ServiceProxy.OData
{
    public class ODataSessionService : DomainService<Session>, ISessionService
    {
        private readonly DataServiceContext _dataServiceContext;

        public ODataSessionService(DataServiceContext dataServiceContext, IReadOnlyRepository<Session> sessionRepository) : base(sessionRepository)
        {
            _dataServiceContext = dataServiceContext;
        }

        public IEnumerable<Session> GetAllCurrent(string siteGroupId)
        {
            var query = _dataServiceContext.CreateQuery<Session>("GetNowShowingSessions");
            return FilterBySiteGroup(siteGroupId, query);
        }

        public IEnumerable<Session> GetAllCurrent(IEnumerable<Cinema> cinemas)
        {
            var query = _dataServiceContext.CreateQuery<Session>("GetNowShowingSessions");
            var results = query.AsEnumerable();

            // The filtering happens on the client. The whole now-showing list is downloaded, and
            // sessions whose CinemaId is not in the set are dropped. A null or empty cinema list
            // returns every session.
            if (cinemas != null && cinemas.Any())
            {
                var validCinemaIds = new HashSet<string>(cinemas.Select(c => c.ID));
                results = results.Where(s => validCinemaIds.Contains(s.CinemaId));
            }

            return results;
        }

        public IQueryable<Session> GetAllForGeneralSale()
        {
            // This is returned as IQueryable, so LINQ operators the caller adds can be translated
            // into the OData request where the client library supports them.
            return _dataServiceContext.CreateQuery<Session>("GetNowShowingSessions");
        }

        private static DataServiceQuery<Session> FilterBySiteGroup(string siteGroupId, DataServiceQuery<Session> query)
        {
            // A null or empty group ID leaves the query unfiltered.
            if (string.IsNullOrEmpty(siteGroupId))
            {
                return query;
            }

            // The value is sent as a quoted string literal with embedded quotes doubled. For
            // example, ab'c goes out as 'ab''c'.
            return query.AddQueryOption("siteGroupId", $"'{siteGroupId.Replace("'", "''")}'");
        }
    }
}
