/*
 * Returns the URL produced for an OAuth flow with a trace event. There is no parameterless
 * constructor.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class InitiateOAuthResponse
    {
        public InitiateOAuthResponse(string url, IDrataliaTraceEvent eventEntity)
        {
            Url = url;
            EventEntity = eventEntity;
        }

        public string Url { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
