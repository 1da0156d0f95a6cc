/*
 * Two monthly schedule modes: Days (the zero default) and On.
 */
namespace Shared.Objects
{
    public enum ScheduleMonthType
    {
        Days = 0,
        On = 1
    }
}
