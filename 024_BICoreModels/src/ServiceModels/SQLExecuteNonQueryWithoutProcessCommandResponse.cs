/*
 * Holds the non-query call's result flag and trace event. Default construction leaves the result
 * false and the event null, which a reader cannot tell apart from a reported false.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SQLExecuteNonQueryWithoutProcessCommandResponse
    {
        #region Constructors (2)

        public SQLExecuteNonQueryWithoutProcessCommandResponse()
        {
        }

        public SQLExecuteNonQueryWithoutProcessCommandResponse(bool sqlExecuteNonQueryWithoutProcessCommandResult, IDrataliaTraceEvent eventEntity)
        {
            SQLExecuteNonQueryWithoutProcessCommandResult = sqlExecuteNonQueryWithoutProcessCommandResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool SQLExecuteNonQueryWithoutProcessCommandResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
