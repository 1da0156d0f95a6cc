/*
 * Storage grace period state; None is pinned to 0, then Active is 1 and Blocked is 2.
 */
namespace BICoreModels.Enums.License
{
    public enum StorageGracePeriodStatus
    {
        None = 0,
        Active,
        Blocked
    }
}
