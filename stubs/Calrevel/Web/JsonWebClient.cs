// Stand-in for the maker's web library (Calrevel.Web), which is not in this repository: the JSON
// over HTTP client the service proxy talks through, and the logger it writes to.
using System;
using System.Net;
using System.Text;
using Newtonsoft.Json;

namespace Calrevel.Web
{
    public interface IJsonWebClient
    {
        T MakeServiceRequest<T>(string uri, object request, string method = null);

        T MakeServiceGetRequest<T>(string uri);
    }

    public interface ILogger
    {
        void LogMessage(string message);

        void LogMessage(string message, Exception ex);
    }

    /// <summary>
    /// Sends requests as JSON (POST unless another method is given) and reads the JSON reply into
    /// T. An HTTP error status surfaces as a WebException.
    /// </summary>
    public class JsonWebClient : IJsonWebClient
    {
        public T MakeServiceRequest<T>(string uri, object request, string method = null)
        {
            using (var client = NewClient())
            {
                client.Headers[HttpRequestHeader.ContentType] = "application/json";
                return JsonConvert.DeserializeObject<T>(client.UploadString(uri, method ?? "POST", JsonConvert.SerializeObject(request)));
            }
        }

        public T MakeServiceGetRequest<T>(string uri)
        {
            using (var client = NewClient())
                return JsonConvert.DeserializeObject<T>(client.DownloadString(uri));
        }

        private static WebClient NewClient() => new WebClient { Encoding = Encoding.UTF8 };
    }
}
