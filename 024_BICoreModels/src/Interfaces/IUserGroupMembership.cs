/*
 * Links one user name to one group name.
 */
namespace BICoreModels.Interfaces
{
    public interface IUserGroupMembership
    {
        string UserName { get; set; }
        string GroupName { get; set; }
    }
}
