/*
 * Schedule repetition: OneTime (zero), Daily, Weekly, Monthly, plus RunNow.
 */
namespace Shared.Objects
{
    public enum ScheduleRecurrence
    {
        OneTime = 0,
        Daily = 1,
        Weekly = 2,
        Monthly = 3,
        RunNow = 4
    }
}
