/*
 * Trigger events with explicit codes; 4 is skipped and 0 names no member.
 */
namespace BICoreModels
{
    public enum TriggerType
    {
        AFTEREDIT = 1,
        REFRESHHISTORY = 2,
        AFTERSAVE = 3,
        RECALCULATE = 5,
        AFTERINSERT = 6,
        BEFOREOPEN = 7
    }
}
