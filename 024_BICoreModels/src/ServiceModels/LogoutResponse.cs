/*
 * Result of a logout: a success flag and a trace event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class LogoutResponse
    {
        public LogoutResponse()
        { }

        /// <summary>
        /// Copies the flag and the trace event into their properties.
        /// </summary>
        public LogoutResponse(bool logoutResult, IDrataliaTraceEvent eventEntity)
        {
            LogoutResult = logoutResult;
            EventEntity = eventEntity;
        }

        public bool LogoutResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
