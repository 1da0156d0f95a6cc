/*
 * Reply returning a string array of involved processes alongside a success flag and a trace event.
 * Each constructor argument is stored as passed, so the array is shared with the caller. An empty
 * array and null stay distinct, and neither is tied to the flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessesInvolvedInDashboardResponse
    {
        public GetProcessesInvolvedInDashboardResponse()
        {
        }

        public GetProcessesInvolvedInDashboardResponse(bool getProcessesInvolvedInDashboardResult, string[] involvedProcesses, IDrataliaTraceEvent eventEntity)
        {
            GetProcessesInvolvedInDashboardResult = getProcessesInvolvedInDashboardResult;
            InvolvedProcesses = involvedProcesses;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessesInvolvedInDashboardResult
        {
            get;
            set;
        }

        public System.String[] InvolvedProcesses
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
