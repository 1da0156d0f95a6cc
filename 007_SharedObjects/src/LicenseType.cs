/*
 * License kinds: none (zero default), subscription, or perpetual.
 */
namespace Shared.Objects
{
    public enum LicenseType
    {
        None = 0,
        Subscription = 1,
        Perpetual = 2
    }
}
