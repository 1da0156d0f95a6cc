/*
 * Returns the report access flag, the ReportTreeItemEntity and a trace event. The constructor does
 * not link them, so ReportTreeItem may be null even when access is true.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.BusinessEntities;
    using BICoreModels.Interfaces;

    public class IsUserHasAccessToReportResponse
    {
        public IsUserHasAccessToReportResponse() { }

        public IsUserHasAccessToReportResponse(bool isUserHasAccessToReportResult, ReportTreeItemEntity reportTreeItem, IDrataliaTraceEvent eventEntity)
        {
            IsUserHasAccessToReportResult = isUserHasAccessToReportResult;
            ReportTreeItem = reportTreeItem;
            EventEntity = eventEntity;
        }

        public bool IsUserHasAccessToReportResult { get; set; }

        public ReportTreeItemEntity ReportTreeItem { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

    }
}
