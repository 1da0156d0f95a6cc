/*
 * Returns a connection string as its result together with a trace event, with no boolean flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessConnectionStringResponse
    /// </summary>
    public class GetProcessConnectionStringResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessConnectionStringResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getProcessConnectionStringResult"></param>
        /// <param name="eventEntity"></param>
        public GetProcessConnectionStringResponse(string getProcessConnectionStringResult, IDrataliaTraceEvent eventEntity)
        {
            // Stores both arguments unchanged; the result string is the whole payload, so a null
            // or empty value passes through as is.
            GetProcessConnectionStringResult = getProcessConnectionStringResult;
            EventEntity = eventEntity;
        }


        public string GetProcessConnectionStringResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
