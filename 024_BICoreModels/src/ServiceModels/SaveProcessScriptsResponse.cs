/*
 * Holds the result flag and trace event for saving several process scripts at once; it carries no
 * outcome for each script, only the single flag.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SaveProcessScriptsResponse
    {
        #region Constructors (2)

        public SaveProcessScriptsResponse()
        {
        }

        public SaveProcessScriptsResponse(bool saveProcessScriptsResult, IDrataliaTraceEvent eventEntity)
        {
            SaveProcessScriptsResult = saveProcessScriptsResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool SaveProcessScriptsResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
