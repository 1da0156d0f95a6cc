// Part of the identity provider stand-in (see Program.cs): the SAML 2.0 side, written with
// ITfoxtec.Identity.Saml2.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IdentityModel.Tokens;
using System.Linq;
using System.Security.Claims;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel.Security;
using ITfoxtec.Identity.Saml2;
using ITfoxtec.Identity.Saml2.Schemas;
using ITfoxtec.Identity.Saml2.Schemas.Metadata;

namespace IdentityProvider
{
    internal sealed partial class Provider
    {
        /// <summary>The user's claims as SAML attributes, named by their claim type URI.</summary>
        private static readonly Dictionary<string, string> SamlClaimTypes = new Dictionary<string, string>
        {
            ["sub"] = ClaimTypes.NameIdentifier,
            ["email"] = ClaimTypes.Email,
            ["name"] = ClaimTypes.Name,
        };

        private Saml2Configuration SamlConfiguration() => new Saml2Configuration
        {
            Issuer = _issuer + "/saml",
            SigningCertificate = _certificate,
            SignatureAlgorithm = Saml2SecurityAlgorithms.RsaSha256Signature,
            CertificateValidationMode = X509CertificateValidationMode.None,
            RevocationMode = X509RevocationMode.NoCheck,
        };

        /// <summary>
        /// Reads the AuthnRequest of the redirect binding, then shows the sign-in form (form null)
        /// or signs the user in from it and answers with a signed response, which the browser
        /// posts to the requester's assertion consumer service with the RelayState.
        /// </summary>
        private Reply Saml(NameValueCollection query, NameValueCollection form)
        {
            var configuration = SamlConfiguration();
            var authnRequest = new Saml2AuthnRequest(configuration);
            new Saml2RedirectBinding().Unbind(new ITfoxtec.Identity.Saml2.Http.HttpRequest { Method = "GET", QueryString = "?" + query, Query = query }, authnRequest);
            var consumer = authnRequest.AssertionConsumerServiceUrl;
            if (consumer == null || (consumer.Scheme != Uri.UriSchemeHttp && consumer.Scheme != Uri.UriSchemeHttps))
                return new Reply(400, "text/plain", "The request names no assertion consumer service.");
            if (form == null)
                return SignInPage("/saml/login", query);

            var user = SignIn(form);
            var response = new Saml2AuthnResponse(configuration)
            {
                InResponseTo = authnRequest.Id,
                Destination = consumer,
                Status = user == null ? Saml2StatusCodes.Responder : Saml2StatusCodes.Success,
            };
            if (user != null)
            {
                response.NameId = new Saml2NameIdentifier(user.Claims["email"], new Uri(NameIdentifierFormats.Email.OriginalString));
                response.ClaimsIdentity = new ClaimsIdentity(user.Claims.Where(c => SamlClaimTypes.ContainsKey(c.Key)).Select(c => new Claim(SamlClaimTypes[c.Key], c.Value)));
                response.CreateSecurityToken(authnRequest.Issuer);
            }
            return Reply.Html(new Saml2PostBinding { RelayState = query["RelayState"] }.Bind(response).PostContent);
        }

        private Reply SamlMetadata()
        {
            var descriptor = new EntityDescriptor(SamlConfiguration())
            {
                IdPSsoDescriptor = new IdPSsoDescriptor
                {
                    SigningCertificates = new[] { _certificate },
                    SingleSignOnServices = new[] { new SingleSignOnService { Binding = ProtocolBindings.HttpRedirect, Location = new Uri(_issuer + "/saml/sso") } },
                    NameIDFormats = new[] { NameIdentifierFormats.Email },
                },
            };
            return new Reply(200, "application/samlmetadata+xml", new Saml2Metadata(descriptor).CreateMetadata().ToXml());
        }
    }
}
