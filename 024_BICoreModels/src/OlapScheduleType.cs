/*
 * When an OLAP job runs: now, once, daily, weekly or monthly.
 */
namespace BICoreModels
{
    public enum OlapScheduleType
    {
        RunNow,
        OneTime,
        Daily,
        Weekly,
        Monthly
    }
}
