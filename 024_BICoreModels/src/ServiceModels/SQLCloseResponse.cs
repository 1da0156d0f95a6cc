/*
 * Reports the SQL close call's result flag and trace event. The property is SQLCloseResult while
 * the constructor parameter is sqlCloseResult, and the empty constructor leaves both values at
 * their defaults.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SQLCloseResponse
    {
        #region Constructors (2)

        public SQLCloseResponse()
        {
        }

        public SQLCloseResponse(bool sqlCloseResult, IDrataliaTraceEvent eventEntity)
        {
            SQLCloseResult = sqlCloseResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool SQLCloseResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
