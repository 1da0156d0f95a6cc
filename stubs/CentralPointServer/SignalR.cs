// Part of the central point server stand-in (see Program.cs): stands in for the server's SignalR side,
// the hub "SyncHub" under /signalr/ in the ASP.NET SignalR 2 protocol that the add-in's SignalRClient
// (020, Microsoft.AspNet.SignalR.Client) speaks. Every request carries the login token of an open
// session in its Token header; a connection belongs to that session. It serves the serverSentEvents
// transport only (negotiation offers no websockets), answers start, send (the hub method
// Authenticated) and abort, and sends the client method ForceDisconnect to the connections of a
// session that is evicted or logged out. It sends no keep-alives (the negotiation says so) and keeps
// no messages for a connection that is away.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace CentralPointServer
{
    internal static class SignalR
    {
        private const string Hub = "SyncHub";
        /// <summary>Seconds a client keeps reconnecting before it closes: the least the real server allows.</summary>
        private const double DisconnectTimeout = 6;

        /// <summary>Open connections by connection token.</summary>
        private static readonly Dictionary<string, Connection> Connections = new Dictionary<string, Connection>();

        /// <summary>Serves one request under /signalr/.</summary>
        internal static void Serve(Api api, HttpListenerContext context)
        {
            var request = context.Request;
            var route = request.Url.AbsolutePath.Substring("/signalr/".Length);
            var status = 200;
            object result;
            try
            {
                var connectionToken = request.QueryString["connectionToken"];
                var connection = connectionToken != null && Connections.TryGetValue(connectionToken, out var c) ? c : null;
                if (route == "abort")
                {
                    // Abort needs only the connection token: the session may be gone already.
                    if (connection != null)
                        Drop(connection);
                    result = string.Empty;
                }
                else
                {
                    var token = request.Headers["Token"];
                    api.Begin(token, false, request.RemoteEndPoint?.Address.ToString());
                    if (route != "negotiate" && (connection == null || connection.Token != token))
                        throw new UnauthorizedAccessException("The connection token is not valid for this session.");
                    switch (route)
                    {
                        case "negotiate":
                            result = Negotiate(token, request);
                            break;
                        case "connect":
                        case "reconnect":
                            if (request.QueryString["transport"] != "serverSentEvents")
                                throw new NotSupportedException("Only the serverSentEvents transport is served.");
                            Open(connection, context.Response, route == "connect");
                            Console.WriteLine($"{request.HttpMethod} {request.Url.AbsolutePath} {status}");
                            return;
                        case "start":
                            result = new { Response = "started" };
                            break;
                        case "send":
                            result = Invoke(request);
                            break;
                        default:
                            throw new EntryPointNotFoundException("No route " + request.Url.AbsolutePath);
                    }
                }
            }
            catch (Exception ex)
            {
                status = ex is UnauthorizedAccessException ? 401 : ex is EntryPointNotFoundException ? 404 : ex is NotSupportedException || ex is JsonException ? 400 : 500;
                result = ex.Message;
            }
            Console.WriteLine($"{request.HttpMethod} {request.Url.AbsolutePath} {status}");

            var bytes = Encoding.UTF8.GetBytes(result as string ?? JsonConvert.SerializeObject(result));
            context.Response.StatusCode = status;
            context.Response.ContentType = "application/json; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        /// <summary>Sends ForceDisconnect to each connection of the session.</summary>
        internal static void ForceDisconnect(string sessionToken)
        {
            foreach (var connection in Connections.Values.Where(c => c.Token == sessionToken).ToList())
                Send(connection, new { C = connection.NextCursor(), M = new[] { new { H = Hub, M = "ForceDisconnect", A = new object[0] } } });
        }

        private static object Negotiate(string token, HttpListenerRequest request)
        {
            var hubs = JArray.Parse(request.QueryString["connectionData"] ?? "[]").Select(h => (string)h["Name"] ?? (string)h["name"]).ToList();
            if (hubs.Count != 1 || !string.Equals(hubs[0], Hub, StringComparison.OrdinalIgnoreCase))
                throw new NotSupportedException("Only the hub " + Hub + " is served.");
            var connection = new Connection { Id = Guid.NewGuid().ToString(), ConnectionToken = Guid.NewGuid().ToString("N"), Token = token };
            Connections[connection.ConnectionToken] = connection;
            return new
            {
                Url = "/signalr",
                connection.ConnectionToken,
                ConnectionId = connection.Id,
                KeepAliveTimeout = (double?)null,
                DisconnectTimeout,
                ConnectionTimeout = 110.0,
                TryWebSockets = false,
                // The client's own version, as the real server answers every version it supports.
                ProtocolVersion = request.QueryString["clientProtocol"],
                TransportConnectTimeout = 5.0,
                LongPollDelay = 0.0,
            };
        }

        /// <summary>Holds the response open as the connection's event stream; a new connect also sends the init message.</summary>
        private static void Open(Connection connection, HttpListenerResponse response, bool connect)
        {
            connection.Response?.Abort();
            response.ContentType = "text/event-stream";
            response.SendChunked = true;
            response.AddHeader("Cache-Control", "no-cache");
            connection.Response = response;
            if (Write(connection, "initialized") && connect)
                Send(connection, new { C = connection.NextCursor(), S = 1, M = new object[0] });
        }

        /// <summary>A hub method call from the client: the hub has Authenticated, which answers with no value.</summary>
        private static object Invoke(HttpListenerRequest request)
        {
            string body;
            using (var reader = new StreamReader(request.InputStream, Encoding.UTF8))
                body = reader.ReadToEnd();
            var data = body.Split('&').Select(p => p.Split(new[] { '=' }, 2)).FirstOrDefault(p => p[0] == "data");
            var invocation = JObject.Parse(WebUtility.UrlDecode(data?.Length == 2 ? data[1] : "{}"));
            var method = (string)invocation["M"];
            return string.Equals((string)invocation["H"], Hub, StringComparison.OrdinalIgnoreCase) && method == "Authenticated"
                ? (object)new { I = (string)invocation["I"] }
                : new { I = (string)invocation["I"], E = $"'{method}' method could not be resolved." };
        }

        private static void Send(Connection connection, object message) => Write(connection, JsonConvert.SerializeObject(message));

        /// <summary>Writes one event to the connection's stream; a stream that fails drops the connection.</summary>
        private static bool Write(Connection connection, string data)
        {
            if (connection.Response == null)
                return false;
            try
            {
                var bytes = Encoding.UTF8.GetBytes("data: " + data + "\n\n");
                connection.Response.OutputStream.Write(bytes, 0, bytes.Length);
                connection.Response.OutputStream.Flush();
                return true;
            }
            catch (Exception ex) when (ex is IOException || ex is HttpListenerException || ex is ObjectDisposedException)
            {
                Drop(connection);
                return false;
            }
        }

        private static void Drop(Connection connection)
        {
            Connections.Remove(connection.ConnectionToken);
            connection.Response?.Abort();
            connection.Response = null;
        }

        private sealed class Connection
        {
            public string Id;
            public string ConnectionToken;
            /// <summary>The login token of the session the connection belongs to.</summary>
            public string Token;
            /// <summary>The open event stream; null while the client is away.</summary>
            public HttpListenerResponse Response;
            private int _messages;

            public string NextCursor() => "d-" + ++_messages;
        }
    }
}
