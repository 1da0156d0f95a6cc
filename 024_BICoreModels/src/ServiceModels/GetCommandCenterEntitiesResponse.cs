/*
 * Returns command-center entities for an environment and data source along with a success flag and
 * a trace event; its shape matches the by-parent response member for member.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    public class GetCommandCenterEntitiesResponse
    {
        public GetCommandCenterEntitiesResponse()
        {

        }

        /// <summary>
        /// Assigns arguments in the order result, entities, event; nothing here links the flag to
        /// whether the array is null or empty.
        /// </summary>
        public GetCommandCenterEntitiesResponse(bool getCommandCenterEntitiesResult, CommandCenterEntity[] commandCenterEntities, IDrataliaTraceEvent eventEntity)
        {
            GetCommandCenterEntitiesResult = getCommandCenterEntitiesResult;
            CommandCenterEntities = commandCenterEntities;
            EventEntity = eventEntity;
        }

        public bool GetCommandCenterEntitiesResult { get; set; }
        public CommandCenterEntity[] CommandCenterEntities { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
