/*
 * Whether a job runs on a schedule or as a subscription.
 */
namespace BICoreModels
{
    public enum ScheduleMode
    {
        Schedule,
        Subscribe
    }
}
