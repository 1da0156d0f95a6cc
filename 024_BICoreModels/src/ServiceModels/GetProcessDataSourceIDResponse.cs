/*
 * Returns the data-source identifier as a string result plus a trace event, without a separate
 * success flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessDataSourceIDResponse
    /// </summary>
    public class GetProcessDataSourceIDResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessDataSourceIDResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getProcessDataSourceIDResult"></param>
        /// <param name="eventEntity"></param>
        public GetProcessDataSourceIDResponse(string getProcessDataSourceIDResult, IDrataliaTraceEvent eventEntity)
        {
            // Stores both values unchanged; with no flag, a null or empty identifier is stored
            // like any other.
            GetProcessDataSourceIDResult = getProcessDataSourceIDResult;
            EventEntity = eventEntity;
        }


        public string GetProcessDataSourceIDResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
