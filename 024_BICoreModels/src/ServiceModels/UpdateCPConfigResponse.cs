/*
 * Returns only a result flag and trace event, not the updated configuration; after parameterless
 * construction, Result is false and EventEntity is null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class UpdateCPConfigResponse
    {
        #region Constructors (2)

        public UpdateCPConfigResponse()
        {
        }

        public UpdateCPConfigResponse(bool result, IDrataliaTraceEvent eventEntity)
        {
            Result = result;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool Result { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
