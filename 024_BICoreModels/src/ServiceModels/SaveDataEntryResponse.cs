/*
 * Holds the save's result flag and trace event. Default construction gives false and null, and the
 * constructor takes the flag before the event.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class SaveDataEntryResponse
    {
        #region Constructors (2)

        public SaveDataEntryResponse()
        {
        }

        public SaveDataEntryResponse(bool saveDataEntryResult, IDrataliaTraceEvent eventEntity)
        {
            SaveDataEntryResult = saveDataEntryResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool SaveDataEntryResult { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
