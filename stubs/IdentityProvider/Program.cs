// Stands in for the identity providers that the add-in's single sign-on (021 LoginAuth, with 018,
// 019 and 015) signs in with, which can't be had here: an OpenID Connect / OAuth 2.0 provider
// (discovery document, JWKS, authorize endpoint, token endpoint, userinfo) and a SAML 2.0 provider
// (redirect binding in, signed response posted back through the browser, metadata). Both show a
// sign-in form and check the password against users.json beside it; a wrong password ends the
// sign-in with an error sent back to the client (OAuth access_denied, SAML status Responder).
// Clients are public: no secret is checked, PKCE (S256) is required, and a code holds only for
// the client id, redirect URI and code challenge it was issued to. The RSA key (RS256 id tokens,
// SAML signatures) and its self-signed certificate are made at start; state lives as long as the
// process. The SAML side uses ITfoxtec's .NET Framework build, which needs WIF's SAML 2.0 classes
// (System.IdentityModel): Mono lacks them, so there it answers 500.
// Start: mono IdentityProvider.exe <port> [users.json]   (listens on 127.0.0.1 only)
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Web;
using Newtonsoft.Json;
using Org.BouncyCastle.Asn1.Pkcs;
using Org.BouncyCastle.Asn1.X509;
using Org.BouncyCastle.Crypto.Generators;
using Org.BouncyCastle.Crypto.Operators;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Math;
using Org.BouncyCastle.Pkcs;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509;

namespace IdentityProvider
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            if (args.Length < 1 || !int.TryParse(args[0], out var port))
            {
                Console.Error.WriteLine("Usage: IdentityProvider <port> [users.json]");
                return 2;
            }
            var users = JsonConvert.DeserializeObject<List<User>>(File.ReadAllText(args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "users.json")));
            var issuer = $"http://127.0.0.1:{port}";
            var provider = new Provider(issuer, users, MakeCertificate("CN=127.0.0.1"));
            var listener = new HttpListener();
            listener.Prefixes.Add(issuer + "/");
            listener.Start();
            Console.WriteLine($"Listening on {issuer}/");
            // One call at a time, so the handlers share their state without locks.
            while (true)
                Serve(provider, listener.GetContext());
        }

        private static void Serve(Provider provider, HttpListenerContext context)
        {
            Reply reply;
            try
            {
                var query = HttpUtility.ParseQueryString(context.Request.Url.Query.TrimStart('?'));
                NameValueCollection form = null;
                if (context.Request.HttpMethod == "POST")
                {
                    using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8))
                        form = HttpUtility.ParseQueryString(reader.ReadToEnd());
                }
                reply = provider.Handle(context.Request.HttpMethod + " " + context.Request.Url.AbsolutePath, query, form, context.Request.Headers["Authorization"]);
            }
            catch (Exception ex)
            {
                reply = new Reply(500, "text/plain", ex.Message);
            }
            Console.WriteLine($"{context.Request.HttpMethod} {context.Request.Url.AbsolutePath} {reply.Status}");

            var bytes = Encoding.UTF8.GetBytes(reply.Body ?? string.Empty);
            context.Response.StatusCode = reply.Status;
            if (reply.Location != null)
                context.Response.RedirectLocation = reply.Location;
            if (reply.Status == 401)
                context.Response.AddHeader("WWW-Authenticate", "Bearer error=\"invalid_token\"");
            context.Response.ContentType = reply.ContentType + "; charset=utf-8";
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        /// <summary>
        /// A 2048-bit RSA key and a self-signed certificate for it, valid from a day ago for a year,
        /// loaded through PKCS#12 (3DES, as Mono reads it) so that it carries its private key.
        /// </summary>
        private static X509Certificate2 MakeCertificate(string subject)
        {
            var random = new SecureRandom();
            var keys = new RsaKeyPairGenerator();
            keys.Init(new KeyGenerationParameters(random, 2048));
            AsymmetricCipherKeyPair pair = keys.GenerateKeyPair();

            var generator = new X509V3CertificateGenerator();
            var name = new X509Name(subject);
            generator.SetSerialNumber(BigInteger.ValueOf(DateTime.UtcNow.Ticks));
            generator.SetIssuerDN(name);
            generator.SetSubjectDN(name);
            generator.SetNotBefore(DateTime.UtcNow.AddDays(-1));
            generator.SetNotAfter(DateTime.UtcNow.AddYears(1));
            generator.SetPublicKey(pair.Public);
            var certificate = generator.Generate(new Asn1SignatureFactory("SHA256WITHRSA", pair.Private, random));

            var store = new Pkcs12StoreBuilder()
                .SetKeyAlgorithm(PkcsObjectIdentifiers.PbeWithShaAnd3KeyTripleDesCbc)
                .SetCertAlgorithm(PkcsObjectIdentifiers.PbeWithShaAnd3KeyTripleDesCbc)
                .Build();
            store.SetKeyEntry("idp", new AsymmetricKeyEntry(pair.Private), new[] { new X509CertificateEntry(certificate) });
            using (var pfx = new MemoryStream())
            {
                store.Save(pfx, "idp".ToCharArray(), random);
                return new X509Certificate2(pfx.ToArray(), "idp", X509KeyStorageFlags.Exportable);
            }
        }
    }

    internal sealed class User
    {
        public string UserName { get; set; }
        public string Password { get; set; }
        /// <summary>OpenID Connect claims by name: sub, email, name.</summary>
        public Dictionary<string, string> Claims { get; set; } = new Dictionary<string, string>();
    }

    internal sealed class Reply
    {
        public Reply(int status, string contentType, string body)
        {
            Status = status;
            ContentType = contentType;
            Body = body;
        }

        public int Status { get; }
        public string ContentType { get; }
        public string Body { get; }
        public string Location { get; private set; }

        public static Reply Json(object value, int status = 200) => new Reply(status, "application/json", JsonConvert.SerializeObject(value));
        public static Reply Html(string page) => new Reply(200, "text/html", page);
        public static Reply Redirect(string location) => new Reply(302, "text/plain", string.Empty) { Location = location };
    }
}
