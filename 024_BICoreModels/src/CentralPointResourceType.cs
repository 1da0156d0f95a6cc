namespace BICoreModels
{
    /// <summary>
    /// A central point resource kind: the document attached to a process, dashboard, view or report.
    /// </summary>
    public enum CentralPointResourceType
    {
        necprocessdoc,
        necdashboarddoc,
        necviewdoc,
        necreportdoc
    }
}
