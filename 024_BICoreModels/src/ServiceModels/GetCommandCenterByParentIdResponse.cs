/*
 * Holds the result of a command-center lookup by parent: a success flag, the matching entities as
 * an array, and a trace event describing the call.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetCommandCenterByParentIdResponse
    {
        public GetCommandCenterByParentIdResponse()
        {

        }

        /// <summary>
        /// Stores the three arguments unchanged; the array is kept by reference, so later changes
        /// the caller makes to it show through the property.
        /// </summary>
        public GetCommandCenterByParentIdResponse(bool getCommandCenterByParentIdResult, CommandCenterEntity[] commandCenterEntities, IDrataliaTraceEvent eventEntity)
        {
            GetCommandCenterByParentIdResult = getCommandCenterByParentIdResult;
            CommandCenterEntities = commandCenterEntities;
            EventEntity = eventEntity;
        }

        public bool GetCommandCenterByParentIdResult { get; set; }
        public CommandCenterEntity[] CommandCenterEntities { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
