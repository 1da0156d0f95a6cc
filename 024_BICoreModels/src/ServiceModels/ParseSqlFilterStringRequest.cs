/*
 * Sends filter text to be parsed for a given process and environment, and receives the parsed
 * FilterEntity. The request holds the token, the filter text, the process id and the environment
 * id. The response holds a success flag, a trace event and the filter.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ParseSqlFilterStringRequest
    {
        public ParseSqlFilterStringRequest()
        { }

        /// <summary>
        /// The string arguments come in the order token, filter text, process id, environment id,
        /// so a swapped pair is not caught.
        /// </summary>
        public ParseSqlFilterStringRequest(string loginToken, string filterText, string processId, string envId)
        {
            LoginToken = loginToken;
            FilterText = filterText;
            ProcessId = processId;
            EnvId = envId;
        }

        public string LoginToken { get; set; }
        public string FilterText { get; set; }
        public string ProcessId { get; set; }
        public string EnvId { get; set; }
    }

    public class ParseSqlFilterStringResponse
    {
        public ParseSqlFilterStringResponse()
        { }

        /// <summary>
        /// Unlike most responses here, the trace event comes before the payload: flag, event, then
        /// filter.
        /// </summary>
        public ParseSqlFilterStringResponse(bool parseSqlFilterStringResult, IDrataliaTraceEvent eventEntity, FilterEntity filter)
        {
            ParseSqlFilterStringResult = parseSqlFilterStringResult;
            EventEntity = eventEntity;
            Filter = filter;
        }

        public bool ParseSqlFilterStringResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
        public FilterEntity Filter { get; set; }
    }
}
