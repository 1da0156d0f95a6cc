/*
 * Salesforce OAuth initiation modes; Off is 0 and the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum SalesforceInitiateOAuth
    {
        Off,
        GetAndRefresh,
        Refresh
    }
}
