/*
 * Response listing the environments the user may access. It holds a success flag, an
 * EnvironmentEntity array, and a trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LoadUserAuthorizedEnvironmentsResponse
    {
        public LoadUserAuthorizedEnvironmentsResponse()
        { }

        /// <summary>
        /// Stores the arguments as given. Environments may be null or empty, and the two cases stay
        /// distinct.
        /// </summary>
        public LoadUserAuthorizedEnvironmentsResponse(bool loadUserAuthorizedEnvironmentsResult, EnvironmentEntity[] environments, IDrataliaTraceEvent eventEntity)
        {
            LoadUserAuthorizedEnvironmentsResult = loadUserAuthorizedEnvironmentsResult;
            Environments = environments;
            EventEntity = eventEntity;
        }

        public bool LoadUserAuthorizedEnvironmentsResult { get; set; }
        public EnvironmentEntity[] Environments { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
