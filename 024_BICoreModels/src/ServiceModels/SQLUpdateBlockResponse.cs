/*
 * Reports the result flag and trace event of a SQL block update; a parameterless instance reads as
 * false with a null event until its setters are called.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SQLUpdateBlockResponse
    {
        #region Constructors (2)

        public SQLUpdateBlockResponse()
        {
        }

        public SQLUpdateBlockResponse(bool sqlUpdateBlockResult, IDrataliaTraceEvent eventEntity)
        {
            SQLUpdateBlockResult = sqlUpdateBlockResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool SQLUpdateBlockResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
