/*
 * Builds SAML 2.0 service-provider configurations and redirect-binding authentication requests.
 * GetSamlConfiguration turns stored identity-service settings into a Saml2Configuration, and
 * GetIdentityServiceFromDiscovery builds one from IdP metadata read from a URL.
 * GetSaml2RedirectBinding checks the SAML parameters of an AuthRequest and passes them through
 * TodentityDefault into GetSamlConfiguration. It then binds an authentication request that carries
 * the flow id as relay state. ValidateWebCallbackUrl supplies the assertion consumer URL when the
 * caller passes none.
 */
using Auth.Models;
using Auth.Models.Exceptions;
using Auth.Models.Flow.RequestParameters;
using ITfoxtec.Identity.Saml2;
using ITfoxtec.Identity.Saml2.Schemas;
using ITfoxtec.Identity.Saml2.Schemas.Metadata;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.ServiceModel.Security;

namespace SAML2ServiceHelper
{
    //Sample https://github.com/ITfoxtec/ITfoxtec.Identity.Saml2.Virtual_IdP_MVC_Core/blob/main/ITfoxtec.Identity.Saml2.Virtual_IdP_MVC_Core/Startup.cs
    public static class Saml2ServiceHelper
    {
        public static Saml2Configuration GetSamlConfiguration(IdentityService identityService)
        {
            if (identityService == null)
                throw new ArgumentNullException(nameof(identityService));

            //https://github.com/ITfoxtec/ITfoxtec.Identity.Saml2.MvcCore/blob/master/test_virtual_idp_mvc_core3.1/ITfoxtec.Identity.Saml2.Virtual_IdP_MVC_Core/Startup.cs
            var samlConfig = new Saml2Configuration
            {
                Issuer = identityService.Issuer,
                CertificateValidationMode = X509CertificateValidationMode.None,
                SignatureAlgorithm = Saml2SecurityAlgorithms.RsaSha256Signature,
                RevocationMode = System.Security.Cryptography.X509Certificates.X509RevocationMode.NoCheck
            };
            // The service's own issuer is also accepted as audience, so responses addressed to it
            // pass the audience check.
            samlConfig.AllowedAudienceUris.Add(samlConfig.Issuer);
            samlConfig.AllowedIssuer = identityService.AllowedIssuer;
            samlConfig.SingleSignOnDestination = new Uri(identityService.SingleSignOnDestination);
            if (!string.IsNullOrEmpty(identityService.SingleLogoutDestination))
            {
                samlConfig.SingleLogoutDestination = new Uri(identityService.SingleLogoutDestination);
            }
            // Certificate must hold base64 certificate bytes; invalid base64 makes Convert throw
            // before any validity check.
            var cert = new X509Certificate2(Convert.FromBase64String(identityService.Certificate));
            // The certificate is kept only if the current local time falls within its validity
            // period.
            if (cert.IsValidLocalTime())
            {
                samlConfig.SignatureValidationCertificates.Add(cert);
            }
            // With one configured certificate this throws whenever it was rejected above,
            // including a certificate that is not yet valid, despite the message.
            if (samlConfig.SignatureValidationCertificates.Count < 1)
            {
                //The IdP signing certificates has expired.
                throw new Exception("The IdP signing certificates has expired.");
            }
            return samlConfig;
        }

        public static Saml2RedirectBinding GetSaml2RedirectBinding(AuthRequest request, string callbackUrl = null)
        {

            //Get request parameters
            Guard.GuardNotNull(request, "The request parameter can't be null.", "");
            Saml2RequestParameters? saml2RequestParameters = request.Parameters as Saml2RequestParameters;
            Guard.GuardNotEmpty(saml2RequestParameters.AllowedIssuer, "The AllowedIssuer settings must be set.", "");
            Guard.GuardNotEmpty(saml2RequestParameters.SingleSignOnDestination, "The signle sign on destination must be set.", "");
            Guard.GuardNotEmpty(saml2RequestParameters.Certificate, "The certificate must be provided.", "");
            // Only null triggers the fallback; an explicit empty string skips it and leaves the
            // request without a consumer URL.
            if (callbackUrl == null)
            {
                callbackUrl = ValidateWebCallbackUrl(saml2RequestParameters.WebRedirectUri);
            }

            var _saml2Srv = GetSamlConfiguration(saml2RequestParameters.TodentityDefault());
            var binding = new Saml2RedirectBinding();
            // The flow id goes out as relay state under "state", so the returning response can be
            // tied back to its flow.
            binding.SetRelayStateQuery(new Dictionary<string, string> {
                { "state", request.FlowId }
            });

            // Bind encodes the request into the redirect binding and returns that binding for the
            // caller to issue.
            return binding.Bind(new Saml2AuthnRequest(_saml2Srv)
            {
                ForceAuthn = saml2RequestParameters.ForceAuthentication,
                AssertionConsumerServiceUrl = string.IsNullOrEmpty(callbackUrl) ? null : new Uri(callbackUrl)
            });

        }

        public static string? ValidateWebCallbackUrl(string callbackUrl)
        {
            if (string.IsNullOrWhiteSpace(callbackUrl))
            {
                // Null, empty or whitespace yields null, which leaves AssertionConsumerServiceUrl
                // unset in the request.
                return null;
            }

            // Only an absolute http or https URL with no user info, query or fragment passes;
            // anything else throws.
            if (!Uri.TryCreate(callbackUrl, UriKind.Absolute, out var uri)
                || (uri.Scheme != Uri.UriSchemeHttps && uri.Scheme != Uri.UriSchemeHttp)
                || !string.IsNullOrEmpty(uri.UserInfo)
                || !string.IsNullOrEmpty(uri.Query)
                || !string.IsNullOrEmpty(uri.Fragment))
            {
                throw new ArgumentException("Invalid SAML web callback URL.", nameof(callbackUrl));
            }

            // AbsoluteUri returns the parsed, canonical form, for example with scheme and host
            // lowercased.
            return uri.AbsoluteUri;
        }

        public static Saml2Configuration GetIdentityServiceFromDiscovery(string discoveryDocumentUri, string? name = null)
        {
            Guard.GuardNotEmpty(discoveryDocumentUri, "The discovery endpoint must be specified while trying to get the information from it.", "");

            try
            {
                var samlConfig = new Saml2Configuration
                {
                    CertificateValidationMode = X509CertificateValidationMode.None,
                    SignatureAlgorithm = Saml2SecurityAlgorithms.RsaSha256Signature,
                    RevocationMode = System.Security.Cryptography.X509Certificates.X509RevocationMode.NoCheck
                };
                var entityDescriptor = new EntityDescriptor().ReadIdPSsoDescriptorFromUrl(new Uri(discoveryDocumentUri));
                // Without an IdP descriptor, the returned configuration has only its algorithm and
                // validation settings, with no issuer or destinations.
                if (entityDescriptor.IdPSsoDescriptor != null)
                {
                    samlConfig.AllowedIssuer = entityDescriptor.EntityId;
                    // The first listed service is taken for each endpoint whatever its binding; an
                    // empty list throws, which the catch below turns into a discovery error.
                    samlConfig.SingleSignOnDestination = entityDescriptor.IdPSsoDescriptor.SingleSignOnServices.First().Location;
                    samlConfig.SingleLogoutDestination = entityDescriptor.IdPSsoDescriptor.SingleLogoutServices.First().Location;

                    // Every signing certificate valid now is kept, so metadata listing several
                    // keys still works; only when none is valid does it throw.
                    foreach (X509Certificate2 item in entityDescriptor.IdPSsoDescriptor.SigningCertificates)
                    {
                        if (item.IsValidLocalTime())
                        {
                            samlConfig.SignatureValidationCertificates.Add(item);
                        }
                    }
                    if (samlConfig.SignatureValidationCertificates.Count < 1)
                    {
                        //The IdP signing certificates has expired.
                        throw new Exception("The IdP signing certificates has expired.");
                    }
                }
                return samlConfig;
            }
            catch
            {
                // Any failure, including the expired-certificate exception above, is replaced by
                // this exception without the original detail.
                throw new DiscoveryDocumentResponseException();
            }
        }
    }
}
