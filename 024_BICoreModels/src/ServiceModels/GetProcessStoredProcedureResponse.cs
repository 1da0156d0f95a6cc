/*
 * Reply with a success flag, a ProcessStoredProcedureEntity, a DataSourceId string and a trace
 * event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessStoredProcedureResponse
    {
        public GetProcessStoredProcedureResponse()
        {
        }

        /// <summary>
        /// Each argument goes straight to its property. The entity is shared with the caller, not
        /// copied, and DataSourceId is kept apart from it, so the two can disagree if they are set
        /// independently.
        /// </summary>
        public GetProcessStoredProcedureResponse(bool getProcessStoredProcedureResult, ProcessStoredProcedureEntity storedProcedure, string dataSourceId, IDrataliaTraceEvent eventEntity)
        {
            GetProcessStoredProcedureResult = getProcessStoredProcedureResult;
            StoredProcedure = storedProcedure;
            DataSourceId = dataSourceId;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessStoredProcedureResult
        {
            get;
            set;
        }

        public ProcessStoredProcedureEntity StoredProcedure
        {
            get;
            set;
        }

        public System.String DataSourceId
        {
            get;
            set;
        }

        public IDrataliaTraceEvent EventEntity
        {
            get;
            set;
        }
    }
}
