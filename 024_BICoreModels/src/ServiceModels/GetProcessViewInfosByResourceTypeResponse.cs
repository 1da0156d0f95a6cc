/*
 * Reply carrying a success flag, a BIProcess, a ViewEntity and a trace event, so one reply can
 * hold both a process and a view.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class GetProcessViewInfosByResourceTypeResponse
    {
        public GetProcessViewInfosByResourceTypeResponse()
        {
        }

        /// <summary>
        /// Stores both objects by reference as passed. Either one may be null whatever the flag
        /// says, since nothing here links them.
        /// </summary>
        public GetProcessViewInfosByResourceTypeResponse(bool getProcessViewInfosByResourceTypeResult, BIProcess process, ViewEntity processViewEntity, IDrataliaTraceEvent eventEntity)
        {
            GetProcessViewInfosByResourceTypeResult = getProcessViewInfosByResourceTypeResult;
            Process = process;
            ProcessViewEntity = processViewEntity;
            EventEntity = eventEntity;
        }

        public System.Boolean GetProcessViewInfosByResourceTypeResult
        {
            get;
            set;
        }

        public BIProcess Process
        {
            get;
            set;
        }

        public ViewEntity ProcessViewEntity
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
