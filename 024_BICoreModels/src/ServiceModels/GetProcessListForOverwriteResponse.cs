/*
 * Reply with a success flag, a CopiedFromProcessId string, an array of CommandCenterEntity items
 * and a trace event.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessListForOverwriteResponse
    {
        public GetProcessListForOverwriteResponse()
        {
        }

        /// <summary>
        /// Stores the caller's array itself, not a copy, so changes to its elements show through
        /// Processes. An empty array and null are both passed along unchanged.
        /// </summary>
        public GetProcessListForOverwriteResponse(bool getProcessListForOverwriteResult, string copiedFromProcessId, CommandCenterEntity[] processes, IDrataliaTraceEvent eventEntity)
        {
            GetProcessListForOverwriteResult = getProcessListForOverwriteResult;
            CopiedFromProcessId = copiedFromProcessId;
            Processes = processes;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessListForOverwriteResult
        {
            get;
            set;
        }

        public System.String CopiedFromProcessId
        {
            get;
            set;
        }

        public CommandCenterEntity[] Processes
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
