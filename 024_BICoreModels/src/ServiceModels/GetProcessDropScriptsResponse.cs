/*
 * Returns an array of SQL script entities for a process with a success flag and a trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessDropScriptsResponse
    /// </summary>
    public class GetProcessDropScriptsResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessDropScriptsResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getProcessDropScriptsResult"></param>
        /// <param name="processScripts"></param>
        /// <param name="eventEntity"></param>
        public GetProcessDropScriptsResponse(bool getProcessDropScriptsResult, SQLScriptEntity[] processScripts, IDrataliaTraceEvent eventEntity)
        {
            // Keeps the script array by reference; its order is whatever the caller supplied, and
            // this type neither sorts nor checks it.
            GetProcessDropScriptsResult = getProcessDropScriptsResult;
            ProcessScripts = processScripts;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// A parameterless instance starts with the flag false and the script array null.
        /// </summary>
        public bool GetProcessDropScriptsResult { get; set; }
        public SQLScriptEntity[] ProcessScripts { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
