/*
 * Reasons a license check can fail, covering activation, product authorization, expiry,
 * concurrency limits, subscription state and grace periods; None (zero) means no error.
 */
namespace Shared.Objects
{
    public enum LicenseErrorType
    {
        None = 0,
        LicenseNotActivated = 1,
        ProductNotAuthorized = 2,
        LicenseExpiredForProduct = 3,
        MaxConcurrentLicenseReachedForProduct = 4,
        SubscriptionUpdateNeeded = 5,
        SubscriptionExpired = 6,
        SubscriptionBlocked = 7,
        PaymentGracePeriodExpired = 8,
        LicenseInfoRetrieveError = 9,
        StorageGracePeriodBlocked = 10
    }
}
