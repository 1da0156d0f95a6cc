/*
 * Whether a process restriction applies to a user or a group.
 */
namespace BICoreModels
{
    public enum ProcessRestrictionType
    {
        User,
        Group
    }
}
