/*
 * Billing cycle of a license subscription: monthly or yearly.
 */
namespace BICoreModels
{
    public enum LicenseSubscriptionPeriodicity
    {
        Monthly,
        Yearly
    }
}
