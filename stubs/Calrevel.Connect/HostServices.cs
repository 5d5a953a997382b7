// Stand-in for the host platform's own services (Calrevel.Connect), which are not in this
// repository: plain in-memory versions of what the host hands to the proxies it creates.
using System;
using System.Collections.Generic;
using Calrevel.Web;
using Calrevel.Web.Repository;

namespace Calrevel.Connect.Services.InMemory
{
    public class UserSessionService : IUserSessionService
    {
        public string SessionId { get; set; }

        public string GetUserSessionId() => SessionId;
    }

    public class ClientApplicationIdentifiers : IClientApplicationIdentifiers
    {
        public ClientApplicationIdentifiers(string clientId, string clientClass)
        {
            ClientId = clientId;
            ClientClass = clientClass;
        }

        public string ClientId { get; }
        public string ClientClass { get; }
    }

    public class ConfigurationService : IConfigurationService
    {
        public bool LoyaltySignInUsingEmail { get; set; }
    }

    public class UserLanguageService : IUserLanguageService
    {
        public bool IsAlternateLanguage { get; set; }

        public UserLanguageContext GetUserLanguageContext() => new UserLanguageContext { IsAlternateLanguage = IsAlternateLanguage };

        public bool IsAltLang() => IsAlternateLanguage;
    }

    public class CinemaService : ICinemaService
    {
        private readonly Cinema _giftStore;

        public CinemaService(Cinema giftStore)
        {
            _giftStore = giftStore;
        }

        public Cinema GetGiftStore() => _giftStore;
    }

    public class Logger : ILogger
    {
        public List<string> Messages { get; } = new List<string>();

        public void LogMessage(string message) => Messages.Add(message);

        public void LogMessage(string message, Exception ex) => Messages.Add(message + " " + ex.Message);
    }

    public class Repository<T> : IGetAllRepository<T>, IReadOnlyRepository<T>
    {
        private readonly List<T> _items;

        public Repository(params T[] items)
        {
            _items = new List<T>(items);
        }

        public IEnumerable<T> GetAll() => _items;
    }
}
