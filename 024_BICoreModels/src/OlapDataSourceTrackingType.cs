/*
 * How an OLAP data source tracks changes: none, by date or by trigger.
 */
namespace BICoreModels
{
    public enum OlapDataSourceTrackingType
    {
        NONE,
        DATE,
        TRIGGER
    }
}
