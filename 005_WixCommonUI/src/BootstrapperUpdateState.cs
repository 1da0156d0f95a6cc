namespace Wix.Common.UI
{
    /// <summary>
    /// Where the check for a newer version of this bundle stands.
    /// </summary>
    public enum BootstrapperUpdateState
    {
        Initializing,

        Checking,

        Failed,

        Unknown,

        Available,

        Current,

        UpToDate,

        PreviousVersion
    }
}
