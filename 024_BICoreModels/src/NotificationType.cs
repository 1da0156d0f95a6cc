/*
 * Change and publish notices for views, reports and dashboards, with None as the default.
 */
namespace BICoreModels
{
    public enum NotificationType
    {
        None,
        ViewChange,
        ReportChange,
        DashboardChange,
        ViewPublishFor,
        ReportPublishFor,
        DashboardPublishFor
    }
}
