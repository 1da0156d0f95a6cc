/*
 * Whether an entry refers to a user or a group.
 */
namespace BICoreModels
{
    public enum UserGroupType
    {
        User,
        Group
    }
}
