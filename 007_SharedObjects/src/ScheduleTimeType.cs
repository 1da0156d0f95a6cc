/*
 * Two schedule time modes: At (the zero default) and From.
 */
namespace Shared.Objects
{
    public enum ScheduleTimeType
    {
        At = 0,
        From = 1,
    }
}
