/*
 * Returns the dashboard access flag, the matching DashBoardEntity and a trace event. The
 * constructor stores the entity as given, so it may be null whatever the flag says.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.BusinessEntities;
    using BICoreModels.Interfaces;

    public class IsUserHasAccessToDashboardResponse
    {
        public IsUserHasAccessToDashboardResponse() { }

        public IsUserHasAccessToDashboardResponse(bool isUserHasAccessToDashboardResult, DashBoardEntity dashboardItem, IDrataliaTraceEvent eventEntity)
        {
            IsUserHasAccessToDashboardResult = isUserHasAccessToDashboardResult;
            DashboardItem = dashboardItem;
            EventEntity = eventEntity;
        }

        public bool IsUserHasAccessToDashboardResult { get; set; }

        public DashBoardEntity DashboardItem { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

    }
}
