namespace Wix.Common.UI
{
    /// <summary>
    /// What a progress entry is doing: running a package, or caching its payload by one of three means.
    /// </summary>
    public enum ActionType
    {
        Execute,

        Copy,

        Download,

        Extract
    }
}
