namespace BICoreModels.Enums.License
{
    /// <summary>
    /// Specifies if the license is hosted in the cloud.
    /// When Deployed, it's ready to be downloaded and installed into an environment.
    /// When Updated, it was already installed in an environment and can no longer be installed anywhere else.
    /// </summary>
    public enum CloudStatus
    {
        /// <summary>
        /// Phase 1 when a new license is created - ready to be downloaded from Cloud Hosting
        /// </summary>
        Deployed,

        /// <summary>
        /// Phase 2 when the license is already installed somewhere - can no longer be installed elsewhere
        /// </summary>
        Updated,
    }
}
