/*
 * Request and response for fetching a user's default environment. The request has no constructors
 * of its own and only a settable LoginToken. The response returns a success flag, an
 * EnvironmentEntity, and a trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadDefaultEnvironmentRequest
    {
        public string LoginToken { get; set; }
    }

    public class LoadDefaultEnvironmentResponse
    {
        public LoadDefaultEnvironmentResponse()
        {
        }

        /// <summary>
        /// Stores the flag, the environment and the trace event. Env may be null when nothing was
        /// found.
        /// </summary>
        public LoadDefaultEnvironmentResponse(bool loadDefaultEnvironmentResult, EnvironmentEntity env,
            IDrataliaTraceEvent eventEntity)
        {
            LoadDefaultEnvironmentResult = loadDefaultEnvironmentResult;
            Env = env;
            EventEntity = eventEntity;
        }

        public bool LoadDefaultEnvironmentResult { get; set; }
        public EnvironmentEntity Env { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
