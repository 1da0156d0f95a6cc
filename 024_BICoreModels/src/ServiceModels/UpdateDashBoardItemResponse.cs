/*
 * Holds the dashboard item update's result flag and trace event. It does not echo back the updated
 * entity, and default construction yields false and null.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class UpdateDashBoardItemResponse
    {
        #region Constructors (2)

        public UpdateDashBoardItemResponse()
        {
        }

        public UpdateDashBoardItemResponse(bool updateDashBoardItemResult, IDrataliaTraceEvent eventEntity)
        {
            UpdateDashBoardItemResult = updateDashBoardItemResult;
            EventEntity = eventEntity;
        }

        #endregion Constructors

        #region Properties (2)

        public bool UpdateDashBoardItemResult { get; set; }
        
        public IDrataliaTraceEvent EventEntity { get; set; }
        #endregion Properties
    }
}
