/*
 * Names the kinds of navigator entries: folders for command centers, dashboards, reports,
 * favorites and workbooks, plus individual items, panels and administration.
 */
namespace BICoreModels
{
    public enum NavigatorElementType
    {
        None,
        CommandCenterFolder,
        DashboardFolder,
        ReportFolder,
        FavoriteFolder,
        Process,
        View,
        WebPage,
        TitlePanel,
        DockableFilteringPanel,
        Dashboard,
        Report,
        Administration,
        CustomCalcul,
        WorkbookFolder,
        Workbook
    }
}
