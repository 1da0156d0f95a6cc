namespace BICoreModels.Enums.License
{
    /// <summary>
    /// The source of the product in a license to be stored in the License Feature Details
    /// </summary>
    public enum LicenceProductSource
    {
        /// <summary>
        /// Explicit values are stored, so existing numbers must not be renumbered.
        /// </summary>
        Included = 0,
        AddOn = 1,
        PaymentSubscriptionAddon = 2,
        Promotional = 3
    }
}
