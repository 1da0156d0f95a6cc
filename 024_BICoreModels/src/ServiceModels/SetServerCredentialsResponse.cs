/*
 * Carries only the trace event for a set-credentials call and has no result flag, so callers can
 * read nothing but the event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SetServerCredentialsResponse
    {
        #region Constructors (2)

        public SetServerCredentialsResponse()
        {
        }

        public SetServerCredentialsResponse(IDrataliaTraceEvent evenEntity)
        {
            EventEntity = evenEntity;
        }

        #endregion Constructors

        #region Properties (1)

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
