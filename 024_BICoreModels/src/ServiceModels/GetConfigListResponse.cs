/*
 * Wraps a configuration model, a trace event and a success flag returned from a configuration-list
 * call.
 */
using BICoreModels.Interfaces;
using BICoreModels.Models;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetConfigListResponse
    {
        public GetConfigListResponse()
        {

        }

        /// <summary>
        /// Parameter order is config, event, flag, which differs from the flag-first order of the
        /// command-center responses, so positional callers must follow it exactly.
        /// </summary>
        public GetConfigListResponse(CentralPointConfigurationModel config, 
            IDrataliaTraceEvent eventEntity, 
            bool getConfigListResult
            )
        {
            Config = config;
            EventEntity = eventEntity;
            GetConfigListResult = getConfigListResult;
        }

        public CentralPointConfigurationModel Config { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
        public bool GetConfigListResult { get; set; }
    }
}
