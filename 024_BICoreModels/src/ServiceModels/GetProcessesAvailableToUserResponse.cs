/*
 * Reply listing processes as a plain string array, with a success flag and a trace event. The
 * array is stored by reference. The parameterless constructor leaves Processes null rather than
 * empty, so readers should guard against null before iterating.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessesAvailableToUserResponse
    {
        public GetProcessesAvailableToUserResponse()
        {
        }

        public GetProcessesAvailableToUserResponse(bool getProcessesAvailableToUserResult, string[] processes, IDrataliaTraceEvent eventEntity)
        {
            GetProcessesAvailableToUserResult = getProcessesAvailableToUserResult;
            Processes = processes;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessesAvailableToUserResult
        {
            get;
            set;
        }

        public System.String[] Processes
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
