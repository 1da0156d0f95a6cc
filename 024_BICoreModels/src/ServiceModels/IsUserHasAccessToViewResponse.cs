/*
 * Returns the view access flag, a CommandCenterEntity for the view and a trace event. The
 * constructor does not tie the entity to the flag, so the entity may be null.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.BusinessEntities;
    using BICoreModels.Interfaces;

    public class IsUserHasAccessToViewResponse
    {
        public IsUserHasAccessToViewResponse() { }

        public IsUserHasAccessToViewResponse(bool isUserHasAccessToViewResult, CommandCenterEntity commandCenterItem, IDrataliaTraceEvent eventEntity)
        {
            IsUserHasAccessToViewResult = isUserHasAccessToViewResult;
            CommandCenterItem = commandCenterItem;
            EventEntity = eventEntity;
        }

        public bool IsUserHasAccessToViewResult { get; set; }

        public CommandCenterEntity CommandCenterItem { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
