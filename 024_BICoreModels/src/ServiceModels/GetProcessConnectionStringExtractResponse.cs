/*
 * Returns the extracted connection string itself as the result, together with a trace event;
 * unlike the command-center responses it has no separate success flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessConnectionStringExtractResponse
    /// </summary>
    public class GetProcessConnectionStringExtractResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessConnectionStringExtractResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getProcessConnectionStringExtractResult"></param>
        /// <param name="eventEntity"></param>
        public GetProcessConnectionStringExtractResponse(string getProcessConnectionStringExtractResult, IDrataliaTraceEvent eventEntity)
        {
            // Stores the string and event as given; a null or empty string is accepted without
            // check.
            GetProcessConnectionStringExtractResult = getProcessConnectionStringExtractResult;
            EventEntity = eventEntity;
        }


        public string GetProcessConnectionStringExtractResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
