/*
 * Reports the next-fire-time update's result flag and trace event; no job is returned, and a
 * default-constructed instance reads false with a null event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class UpdateJobNextFireTimeResponse
    {
        #region Constructors (2)

        public UpdateJobNextFireTimeResponse()
        {
        }

        public UpdateJobNextFireTimeResponse(bool result, IDrataliaTraceEvent eventEntity)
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
