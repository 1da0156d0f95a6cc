// Stands in for the BI web server (the central point server) that the Excel add-in reaches through
// the Excel.GartaZo clients (030). It serves one JSON route per client method, POST
// /api/{client}/{method}, with the request and response classes of BICoreModels (024) on the wire,
// and answers from the data in centralpoint.json beside it: it checks passwords, issues a token per
// login and checks it on every call (Authorization: Bearer), filters lists by the user's rights, runs
// each QueryAggregateModel over the rows and hands the result out in batches. Its licence answers
// always refuse. State (sessions, changed passwords, cursors) lives as long as the process.
// GET /api/HealthCheck answers the installer's check. Its SignalR side answers under /signalr/ (SignalR.cs).
// Start: mono CentralPointServer.exe <port> [data.json]   (listens on 127.0.0.1 only)
using System;
using System.IO;
using System.Net;
using System.Reflection;
using System.Text;
using Newtonsoft.Json;

namespace CentralPointServer
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            if (args.Length < 1 || !int.TryParse(args[0], out var port))
            {
                Console.Error.WriteLine("Usage: CentralPointServer <port> [data.json]");
                return 2;
            }
            var api = new Api(Store.Load(args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "centralpoint.json")));
            var listener = new HttpListener();
            listener.Prefixes.Add($"http://127.0.0.1:{port}/");
            listener.Start();
            Console.WriteLine($"Listening on http://127.0.0.1:{port}/");
            // One call at a time, so the handlers share their state without locks.
            while (true)
                Serve(api, listener.GetContext());
        }

        private static void Serve(Api api, HttpListenerContext context)
        {
            if (context.Request.Url.AbsolutePath.StartsWith("/signalr/"))
            {
                SignalR.Serve(api, context);
                return;
            }
            var status = 200;
            object result;
            try
            {
                var segments = context.Request.Url.AbsolutePath.Trim('/').Split('/');
                var method = segments.Length == 3 && segments[0] == "api" && context.Request.HttpMethod == "POST"
                    ? typeof(Api).GetMethod(segments[2], BindingFlags.Public | BindingFlags.Instance | BindingFlags.DeclaredOnly)
                    : context.Request.Url.AbsolutePath == "/api/HealthCheck" && context.Request.HttpMethod == "GET" ? typeof(Api).GetMethod(nameof(Api.HealthCheck)) : null;
                if (method == null)
                    throw new EntryPointNotFoundException("No route " + context.Request.Url.AbsolutePath);

                string body;
                using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8))
                    body = reader.ReadToEnd();
                var authorization = context.Request.Headers["Authorization"];
                api.Begin(authorization != null && authorization.StartsWith("Bearer ") ? authorization.Substring(7) : null,
                          method.IsDefined(typeof(AnonymousAttribute)), context.Request.RemoteEndPoint?.Address.ToString());
                var parameters = method.GetParameters();
                result = method.Invoke(api, parameters.Length == 0 ? new object[0] : new[] { JsonConvert.DeserializeObject(body, parameters[0].ParameterType, Store.WireSettings) });
            }
            catch (Exception ex)
            {
                var error = ex is TargetInvocationException ? ex.InnerException : ex;
                status = error is UnauthorizedAccessException ? 401 : error is EntryPointNotFoundException ? 404 : error is JsonException ? 400 : 500;
                result = error.Message;
            }
            Console.WriteLine($"{context.Request.HttpMethod} {context.Request.Url.AbsolutePath} {status}");

            var bytes = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(result, Store.WireSettings));
            context.Response.StatusCode = status;
            context.Response.ContentType = "application/json; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }
    }

    /// <summary>A route that may be called before login, without a token.</summary>
    [AttributeUsage(AttributeTargets.Method)]
    internal sealed class AnonymousAttribute : Attribute
    {
    }
}
