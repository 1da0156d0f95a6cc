/*
 * Loads external-login provider configuration and resolves local users without a signed-in
 * session, through one static AuthBL instance. GetServiceConfig throws a LoginException when no
 * config exists. It decrypts an OAuth client secret in place before returning, and throws for any
 * other service type that has a secret.
 */
using System;
using Cyrino.BusinessLogic;
using BICoreModels;
using BICoreModels.ViewModels;
using LoginAuth.Helpers;
using Dratalia.SharedResources;
using LoginAuth.Exceptions;

namespace LoginAuth.Services
{
    public static class AuthConfigService
    {
        /// <summary>
        /// Created once, from the session's service manager, when the class is first used, and
        /// shared by every call.
        /// </summary>
        private static readonly AuthBL _authAccess = new AuthBL(Session.SessionVariables.ServiceManager);

        public static BaseAuthServiceViewModel GetServiceConfig(string providerId, string cpPath)
        {
            BaseAuthServiceViewModel serviceConfig = _authAccess.GetAuthServiceConfigAnonymously(cpPath, providerId);
            if (serviceConfig != null)
            {
                // Configs without a secret are returned exactly as loaded.
                if (serviceConfig.HasSecret)
                {
                    if (serviceConfig.ServiceType == AuthenticationServiceType.OAuth2_0)
                    {
                        var oauthModel = serviceConfig as OAuthServiceViewModel;
                        // The decrypted value overwrites ClientSecret on the returned model, so
                        // OAuth2LoginService receives a plaintext secret for the token request.
                        var decryptedSecret = Shared.Objects.AesManagedHelper.Decrypt(oauthModel.ClientSecret, Dratalia.Utils.Encryption.EncryptSettings.KEY);
                        oauthModel.ClientSecret = decryptedSecret;
                    }
                    else
                    {
                        // Any other service type that has a secret is rejected rather than
                        // returned with its secret still encrypted.
                        throw new NotImplementedException("Service secrets must be decrypted");
                    }
                }
            }
            else
            {
                throw new LoginException(SharedResourceManager.GetString("STR_NO_PROVIDER_CONFIG"));
            }
            return serviceConfig;
        }

        public static string GetAuthServiceUserNameAnonymously(string cpPath, string serviceId, string userIdentifierValue)
        {
            // The result is passed through unchanged; AuthManager treats null or empty as no
            // matching user.
            return _authAccess.GetAuthServiceUserNameAnonymously(cpPath, serviceId, userIdentifierValue);
        }
    }
}
