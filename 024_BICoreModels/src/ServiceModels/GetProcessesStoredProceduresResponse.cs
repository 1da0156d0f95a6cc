/*
 * Reply for the multi-process stored procedure request: a success flag, an array of
 * StoredProcedureEntityWithProcessID and a trace event. Nothing in this type ties the array's
 * length or order to the request's array of ids, and the array is stored by reference exactly as
 * passed.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessesStoredProceduresResponse
    {
        public GetProcessesStoredProceduresResponse()
        {
        }

        public GetProcessesStoredProceduresResponse(bool getProcessesStoredProceduresResult, StoredProcedureEntityWithProcessID[] storedProcedures, IDrataliaTraceEvent eventEntity)
        {
            GetProcessesStoredProceduresResult = getProcessesStoredProceduresResult;
            StoredProcedures = storedProcedures;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessesStoredProceduresResult
        {
            get;
            set;
        }

        public StoredProcedureEntityWithProcessID[] StoredProcedures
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
