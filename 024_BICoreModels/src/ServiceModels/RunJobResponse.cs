/*
 * Holds the run-job result flag and trace event; built with the parameterless constructor, it
 * reports false and a null event until they are set.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class RunJobResponse
    {
        #region Constructors (2)

        public RunJobResponse()
        {
        }

        public RunJobResponse(bool runJobResult, IDrataliaTraceEvent eventEntity)
        {
            RunJobResult = runJobResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool RunJobResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
