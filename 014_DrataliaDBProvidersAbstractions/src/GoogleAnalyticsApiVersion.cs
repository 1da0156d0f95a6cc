/*
 * Google Analytics API version choice; V3 is 0 and the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum GoogleAnalyticsApiVersion
    {
        V3,
        V4
    }
}
