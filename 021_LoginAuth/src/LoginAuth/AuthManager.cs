/*
 * Runs one interactive external login and turns every outcome into a login info result.
 * StartAuthLoginAsync validates its inputs, loads the provider config through AuthConfigService,
 * and creates an OAuth 2.0 or SAML2 login service. It awaits that service's LoginAsync and maps
 * the returned identifier to a local user name. The active service sits in one static field shared
 * by all calls, and EndLogin disposes it in the finally block of every attempt. Exceptions raised
 * in the try block are logged and returned as an unsuccessful result instead of being thrown.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using BICoreModels;
using BICoreModels.ViewModels;
using LoginAuth.Exceptions;
using LoginAuth.Models;
using LoginAuth.Helpers;
using LoginAuth.Services.LoginServices;
using LoginAuth.Services;
using Dratalia.SharedResources;

namespace LoginAuth
{
    public static class AuthManager
    {
        /// <summary>
        /// Holds at most one login service at a time. Disposing it also disposes the AuthListener
        /// that both shown services own.
        /// </summary>
        private static IAuthLoginService _loginService;

        public static async Task<CaltetixLoginInfo> StartAuthLoginAsync(string providerId, string cpPath, CancellationToken ct)
        {
            try
            {
                ct.ThrowIfCancellationRequested();
                if (String.IsNullOrEmpty(providerId))
                {
                    throw new ArgumentException("ProviderId was not provided", nameof(providerId));
                }
                if (String.IsNullOrEmpty(cpPath))
                {
                    throw new ArgumentException("CentralPoint Path was not provided", nameof(cpPath));
                }

                // A service left from an earlier call is disposed before it is replaced, which
                // releases its listener and callback prefix.
                if (_loginService != null) 
                {
                    _loginService.Dispose();
                }
                LogHelpers.LogInformation(providerId, cpPath, "Login started");
                BaseAuthServiceViewModel providerConfig = AuthConfigService.GetServiceConfig(providerId, cpPath);
                _loginService = CreateLoginService(providerConfig, cpPath);
                ExternalLoginResult loginResponse = await _loginService.LoginAsync(providerConfig, cpPath, ct).ConfigureAwait(false);
                // A null result becomes a LoginException, so the catch block returns its localized
                // message instead of the generic one.
                if (loginResponse == null)
                {
                    throw new LoginException(SharedResourceManager.GetString("STR_NO_LOGIN_RESULT"));
                }

                if (loginResponse.IsSuccessfulLogin)
                {
                    // The identifier, such as the value of an email claim, is mapped to a local
                    // user. GetCaltetixUserName throws a LoginException when no user matches.
                    string caltetixUserName = GetCaltetixUserName(loginResponse.CentralPointPath, loginResponse.ServiceId, loginResponse.LoginUserIdentifier);

                    return new CaltetixLoginInfo() { 
                        CaltetixUserName = caltetixUserName, 
                        CentralPointPath = loginResponse.CentralPointPath, 
                        ErrorMessage = loginResponse.ErrorMessage, 
                        IsSuccessfulLogin = loginResponse.IsSuccessfulLogin, 
                        LoginUserIdentifier = loginResponse.LoginUserIdentifier, 
                        RefreshToken = loginResponse.RefreshToken, 
                        ServiceId = loginResponse.ServiceId,
                        IsEnabledRememberMe = providerConfig.AllowRememberMe
                    };
                }
                // For an unsuccessful response, its ErrorMessage becomes the exception message,
                // and the catch block below returns that text.
                throw new LoginException(loginResponse.ErrorMessage);
            }
            catch (Exception ex)
            {
                LogHelpers.LogError(providerId, cpPath, ex.Message);

                // Only LoginException messages reach the caller. Argument errors,
                // NotImplementedException and OperationCanceledException are all replaced by a
                // generic localized message, and their details go only to the log.
                var loginErrorMessage = SharedResourceManager.GetString("STR_LOGIN_ERROR_CHECK_LOGS");
                if(ex is LoginException loginException)
                {
                    loginErrorMessage = loginException.Message;
                }

                return new CaltetixLoginInfo
                {
                    IsSuccessfulLogin = false,
                    ErrorMessage = loginErrorMessage
                };
            }
            finally
            {
                // The finally block runs after the return value is built, so the service and its
                // listener are disposed after success, failure and cancellation alike.
                EndLogin();
                LogHelpers.LogInformation(providerId, cpPath, "Login completed");
            }
        }

        public static void EndLogin() 
        {
            // The field is nulled after Dispose, so calling EndLogin again does nothing.
            if (_loginService != null)
            {
                _loginService.Dispose();
                _loginService = null;
            }
        }

        //Creates specific login service based on the configuration
        private static IAuthLoginService CreateLoginService(BaseAuthServiceViewModel provider, string cpPath)
        {
            // Any other service type throws NotImplementedException, which StartAuthLoginAsync
            // reports with the generic error message.
            if (provider.ServiceType == AuthenticationServiceType.OAuth2_0) 
            {
                return new OAuth2LoginService(provider.Id, cpPath);
            }
            else if (provider.ServiceType == AuthenticationServiceType.SAML2)
            {
                return new SAML2LoginService(provider.Id, cpPath);
            }
            throw new NotImplementedException($"The Login flow is not implemented for provider type {provider.ServiceType}.");
        }

        private static string GetCaltetixUserName(string cpPath, string serviceId, string userIdentifierValue)
        {
            string caltetixUserName = AuthConfigService.GetAuthServiceUserNameAnonymously(cpPath, serviceId, userIdentifierValue);
            // A null or empty user name counts as "no matching user", and the message includes the
            // identifier value that was searched for.
            if (string.IsNullOrEmpty(caltetixUserName))
            {
                throw new LoginException($"{SharedResourceManager.GetString("STR_NO_MATCHING_USER")} {userIdentifierValue}");
            }

            return caltetixUserName;
        }
    }
}
