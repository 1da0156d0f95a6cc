/*
 * Reply holding a success flag, a List of BIProcess and a trace event. The constructor keeps the
 * list the caller built rather than copying it. An empty list and null stay distinct, so readers
 * should check for both before iterating.
 */
using System.Collections.Generic;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessListInfosResponse
    {
        public GetProcessListInfosResponse()
        {
        }

        public GetProcessListInfosResponse(bool getProcessListInfosResult, List<BIProcess> processes, IDrataliaTraceEvent eventEntity)
        {
            GetProcessListInfosResult = getProcessListInfosResult;
            Processes = processes;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessListInfosResult
        {
            get;
            set;
        }

        public List<BIProcess> Processes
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
