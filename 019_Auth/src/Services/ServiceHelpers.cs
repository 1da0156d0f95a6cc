/*
 * Builds a new AuthFlow holding a single request. Its parameters start from the identity service's
 * defaults and are then overridden with values supplied by the caller.
 */
using Auth.Models;
using Auth.Models.Flow;
using Auth.Models.Flow.RequestParameters;

namespace Auth.Services
{
    public class ServiceHelpers
    {
       

        public static AuthFlow CreateAuthRequest(IdentityService identityService, string serviceId, string centralPointHash, string cpAddress, string returnUrl, string lang, bool isIframe,
            string signalRId, bool allowRememberMe, bool forceMobileMode)
        {
            // The defaults are applied first, so each assignment below replaces whatever
            // FromIdentityDefault set for that field. The returned flow holds only this one
            // request.
            var requestParameters = RequestParameters.FromIdentityDefault(identityService);
            requestParameters.CentralPointHash = centralPointHash;
            requestParameters.CentralPointPath = cpAddress;
            requestParameters.ReturnUrl = returnUrl;
            requestParameters.Lang = lang;
            requestParameters.ServiceId = serviceId;
            requestParameters.IsIframe = isIframe;
            requestParameters.SignalRId = signalRId;
            requestParameters.AllowRememberMe = allowRememberMe;
            requestParameters.ForceMobileMode = forceMobileMode;

            var authFlow = new AuthFlow();
            authFlow.AddRequest(requestParameters);

            return authFlow;
        }
    }
}
