// Local stand-in for the web services that the suite calls (licence and activation API, cloud
// records, map servers, elevation, token map). Not those services: it listens on 127.0.0.1 only,
// answers the routes declared with [Route] in the Routes*.cs files beside it, computing each answer
// from the request and the data it holds, and records every request in Log.
// Code is pointed at it by Redirect.Install, which sends http(s)://<host>/<path> to
// http://127.0.0.1:<port>/<host>/<path>; the URLs written in the code stay as they are.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Threading;
using System.Web;

namespace WebStandIn
{
    /// <summary>
    /// Matches requests against host-and-path patterns that are gathered once, by reflection, from
    /// every static method in the assembly marked with Route, and sorted longest first so that a
    /// longer pattern is tried before a shorter wildcard that would also match. Start is a no-op
    /// once running; on its first call it finds a free port by briefly opening a TcpListener on
    /// port 0. A background loop hands each request to the thread pool, where the first path
    /// segment becomes the host, the request is logged, and the matching method runs. An exception
    /// anywhere becomes a 500 reply carrying its text.
    /// </summary>
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = true)]
    public sealed class RouteAttribute : Attribute
    {
        // "host/path" (lower case); a trailing "*" matches any rest of the path.
        public RouteAttribute(string hostAndPath) { HostAndPath = hostAndPath.ToLowerInvariant(); }
        public string HostAndPath { get; private set; }
    }

    public sealed class Request
    {
        public string Method;
        public string Host;
        public string Path;
        public NameValueCollection Query;
        public string Body;
    }

    public sealed class Response
    {
        public int Status = 200;
        public string ContentType = "application/json; charset=utf-8";
        public byte[] Body = new byte[0];
        public static Response Text(string text, int status = 200, string contentType = "application/json; charset=utf-8")
        {
            return new Response { Status = status, ContentType = contentType, Body = Encoding.UTF8.GetBytes(text ?? "") };
        }
    }

    public static class Server
    {
        private static HttpListener _listener;
        private static readonly List<KeyValuePair<string, MethodInfo>> Routes = FindRoutes();
        public static readonly List<Request> Log = new List<Request>();
        public static string BaseUrl { get; private set; }

        private static List<KeyValuePair<string, MethodInfo>> FindRoutes()
        {
            var list = new List<KeyValuePair<string, MethodInfo>>();
            foreach (var type in typeof(Server).Assembly.GetTypes())
                foreach (var method in type.GetMethods(BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic))
                    foreach (RouteAttribute route in method.GetCustomAttributes(typeof(RouteAttribute), false))
                        list.Add(new KeyValuePair<string, MethodInfo>(route.HostAndPath, method));
            return list.OrderByDescending(r => r.Key.Length).ToList();
        }

        public static string Start()
        {
            if (_listener != null) return BaseUrl;
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            BaseUrl = "http://127.0.0.1:" + port;
            _listener = new HttpListener();
            _listener.Prefixes.Add(BaseUrl + "/");
            _listener.Start();
            var thread = new Thread(Serve) { IsBackground = true };
            thread.Start();
            return BaseUrl;
        }

        private static void Serve()
        {
            while (_listener != null && _listener.IsListening)
            {
                HttpListenerContext context;
                try { context = _listener.GetContext(); }
                catch (Exception) { return; }
                ThreadPool.QueueUserWorkItem(_ => Handle(context));
            }
        }

        private static void Handle(HttpListenerContext context)
        {
            Response response;
            try
            {
                string raw = context.Request.Url.AbsolutePath.TrimStart('/');
                int slash = raw.IndexOf('/');
                var request = new Request
                {
                    Method = context.Request.HttpMethod,
                    Host = (slash < 0 ? raw : raw.Substring(0, slash)).ToLowerInvariant(),
                    Path = slash < 0 ? "/" : raw.Substring(slash),
                    Query = HttpUtility.ParseQueryString(context.Request.Url.Query),
                    Body = new StreamReader(context.Request.InputStream, Encoding.UTF8).ReadToEnd()
                };
                lock (Log) Log.Add(request);
                response = Dispatch(request);
            }
            catch (Exception ex)
            {
                response = Response.Text(ex.ToString(), 500, "text/plain");
            }
            context.Response.StatusCode = response.Status;
            context.Response.ContentType = response.ContentType;
            context.Response.ContentLength64 = response.Body.Length;
            context.Response.OutputStream.Write(response.Body, 0, response.Body.Length);
            context.Response.Close();
        }

        private static Response Dispatch(Request request)
        {
            string key = (request.Host + request.Path).ToLowerInvariant();
            foreach (var route in Routes)
            {
                bool wildcard = route.Key.EndsWith("*");
                string pattern = wildcard ? route.Key.Substring(0, route.Key.Length - 1) : route.Key;
                if (wildcard ? key.StartsWith(pattern) : key == pattern)
                    return (Response)route.Value.Invoke(null, new object[] { request });
            }
            return Response.Text("not found", 404, "text/plain");
        }

        public static void Main(string[] args)
        {
            Console.WriteLine(Start());
            Thread.Sleep(Timeout.Infinite);
        }
    }

    // Points WebRequest (and so WebClient) at the stand-in for every http and https address.
    public sealed class Redirect : IWebRequestCreate
    {
        private readonly string _baseUrl;
        private Redirect(string baseUrl) { _baseUrl = baseUrl.TrimEnd('/'); }

        public static void Install(string baseUrl)
        {
            var creator = new Redirect(baseUrl);
            WebRequest.RegisterPrefix("http://", creator);
            WebRequest.RegisterPrefix("https://", creator);
        }

        public WebRequest Create(Uri uri)
        {
            if (uri.IsLoopback) return WebRequest.CreateDefault(uri);
            return WebRequest.CreateDefault(new Uri(_baseUrl + "/" + uri.Host + uri.PathAndQuery));
        }
    }
}
