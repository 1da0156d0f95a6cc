namespace Wix.Common.UI
{
    /// <summary>
    /// The engine phase the setup run is in.
    /// </summary>
    public enum BurnInstallationState
    {
        Detecting,

        Modifying,

        ApplyingInstall,

        ChangingFeatures,

        Failed,

        Success
    }
}
