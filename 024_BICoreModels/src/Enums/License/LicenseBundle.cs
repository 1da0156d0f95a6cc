namespace BICoreModels.Enums.License
{
    /// <summary>
    /// Specifies which Dratalia Bundle type is that the license is registered for
    /// </summary>
    public enum LicenseBundle
    {
        /// <summary>
        /// Numbering starts at 1, so a zero value matches no bundle.
        /// </summary>
        Essentials = 1,
        Professional = 2,
        CloudHosting = 3,
        DataManagement = 4,
    }
}
