/*
 * How often something recurs: once, daily, weekly or monthly.
 */
namespace BICoreModels
{
    public enum RecurrenceType
    {
        OneTime,
        Daily,
        Weekly,
        Monthly
    }
}
