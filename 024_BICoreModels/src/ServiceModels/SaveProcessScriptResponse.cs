/*
 * Reports the result flag and trace event of saving a single process script; the parameterless
 * constructor leaves them false and null until set.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SaveProcessScriptResponse
    {
        #region Constructors (2)

        public SaveProcessScriptResponse()
        {
        }

        public SaveProcessScriptResponse(bool saveProcessScriptResult, IDrataliaTraceEvent eventEntity)
        {
            SaveProcessScriptResult = saveProcessScriptResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool SaveProcessScriptResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
