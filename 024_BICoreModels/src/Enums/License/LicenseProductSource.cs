namespace BICoreModels.Enums.License
{
    /// <summary>
    /// The source of the product in a license to be stored in the License Feature Details
    /// </summary>
    public enum LicenseProductSource
    {
        /// <summary>
        /// Promotional is 2 here but 3 in LicenceProductSource; stored numbers differ between the
        /// two enums.
        /// </summary>
        Included = 0,
        AddOn = 1,
        Promotional = 2
    }
}
