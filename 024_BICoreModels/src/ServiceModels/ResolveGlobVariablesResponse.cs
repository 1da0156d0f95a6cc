/*
 * Returns a result flag, a statement string and the trace event of a Glob variable resolution
 * call. The parameterless constructor leaves the flag false and both the statement and the event
 * null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class ResolveGlobVariablesResponse
    {
        #region Constructors (2)

        public ResolveGlobVariablesResponse()
        {
        }

        public ResolveGlobVariablesResponse(bool resolveGlobVariablesResult, string statement, IDrataliaTraceEvent eventEntity)
        {
            ResolveGlobVariablesResult = resolveGlobVariablesResult;
            Statement = statement;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (3)

        public string Statement { get; set; }
        public bool ResolveGlobVariablesResult { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
