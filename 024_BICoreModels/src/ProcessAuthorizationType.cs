/*
 * Whether a process authorization applies to a user or a group.
 */
namespace BICoreModels
{
    public enum ProcessAuthorizationType
    {
        User,
        Group
    }
}
