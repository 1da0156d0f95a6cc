/*
 * Type of an OLAP date tracking column: date only or date and time.
 */
namespace BICoreModels
{
    public enum OlapDataSourceDateTrackingDataType
    {
        Date,
        DateTime
    }
}
