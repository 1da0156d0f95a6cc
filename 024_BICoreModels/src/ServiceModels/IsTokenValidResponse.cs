/*
 * Returns whether a token is valid, plus a trace event and a flag about reconnecting from the
 * database.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class IsTokenValidResponse
    {
        public IsTokenValidResponse() { }

        public IsTokenValidResponse(bool isTokenValidResult, IDrataliaTraceEvent eventEntity)
        {
            IsTokenValidResult = isTokenValidResult;
            EventEntity = eventEntity;
        }

        public bool IsTokenValidResult { get; set; }

        /// <summary>
        /// Neither constructor sets this, so it stays false unless assigned afterwards.
        /// </summary>
        public bool ReconnectedFromDatabase { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
