// Stand-in for the ticketing/loyalty server, which is not in this repository: an HttpListener
// that answers the paths the service proxy calls from state held in memory, seeded from a JSON
// data file. Requests and answers are the 002/003 contract types as JSON.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using Newtonsoft.Json;

namespace DrataLinServer
{
    public partial class Server : IDisposable
    {
        private readonly HttpListener _listener = new HttpListener();
        private readonly Dictionary<string, Func<Call, object>> _routes = new Dictionary<string, Func<Call, object>>();

        public Server(string prefix, string dataFile)
        {
            State = JsonConvert.DeserializeObject<State>(File.ReadAllText(dataFile));
            _listener.Prefixes.Add(prefix);
            RegisterTicketing();
            RegisterLoyalty();
        }

        public State State { get; }

        partial void RegisterTicketing();

        partial void RegisterLoyalty();

        /// <summary>Called when the order of a user session is completed, so that the loyalty part
        /// can carry out what was set to happen on completion.</summary>
        partial void OnOrderCompleted(string userSessionId);

        /// <summary>Adds a handler for "METHOD path" (method upper case, path without the prefix and
        /// without a leading slash). A path ending in "/" matches every path that starts with it.</summary>
        private void Route(string method, string path, Func<Call, object> handler) => _routes.Add(method + " " + path, handler);

        public void Start()
        {
            _listener.Start();
            new Thread(Listen) { IsBackground = true }.Start();
        }

        public void Dispose() => _listener.Close();

        private void Listen()
        {
            while (_listener.IsListening)
            {
                HttpListenerContext context;
                try { context = _listener.GetContext(); }
                catch (HttpListenerException) { return; }
                catch (ObjectDisposedException) { return; }
                ThreadPool.QueueUserWorkItem(_ => Answer(context));
            }
        }

        private void Answer(HttpListenerContext context)
        {
            var response = context.Response;
            try
            {
                var call = new Call(context.Request);
                var key = call.Method + " " + call.Path;
                var handler = _routes.TryGetValue(key, out var exact) ? exact
                    : _routes.Where(r => r.Key.EndsWith("/") && key.StartsWith(r.Key)).OrderByDescending(r => r.Key.Length).Select(r => r.Value).FirstOrDefault();
                if (handler == null)
                {
                    response.StatusCode = 404;
                }
                else
                {
                    object result;
                    lock (State) result = handler(call);
                    var text = result as string ?? JsonConvert.SerializeObject(result);
                    var bytes = Encoding.UTF8.GetBytes(text);
                    response.ContentType = call.ContentType;
                    response.OutputStream.Write(bytes, 0, bytes.Length);
                }
            }
            catch (Exception ex)
            {
                response.StatusCode = 500;
                var bytes = Encoding.UTF8.GetBytes(ex.Message);
                response.OutputStream.Write(bytes, 0, bytes.Length);
            }
            response.Close();
        }

        public static void Main(string[] args)
        {
            var prefix = args.Length > 0 ? args[0] : "http://127.0.0.1:5080/";
            var dataFile = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.json");
            using (var server = new Server(prefix, dataFile))
            {
                server.Start();
                Console.WriteLine("DrataLin stand-in listening on " + prefix);
                Thread.Sleep(Timeout.Infinite);
            }
        }
    }

    /// <summary>One request: its method, its path below the prefix, its query and its body.</summary>
    public class Call
    {
        public Call(HttpListenerRequest request)
        {
            Method = request.HttpMethod.ToUpperInvariant();
            Path = request.RawUrl.Split('?')[0].TrimStart('/');
            Query = request.QueryString;
            using (var reader = new StreamReader(request.InputStream, Encoding.UTF8)) Body = reader.ReadToEnd();
        }

        public string Method { get; }
        public string Path { get; }
        public NameValueCollection Query { get; }
        public string Body { get; }
        public string ContentType { get; set; } = "application/json";

        public T Read<T>() => JsonConvert.DeserializeObject<T>(Body);
    }

    /// <summary>The server's state, read from the data file; each area adds its part.</summary>
    public partial class State
    {
    }
}
