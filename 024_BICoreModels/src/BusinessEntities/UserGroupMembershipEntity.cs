/*
 * Records that a user name belongs to a group name.
 */
namespace BICoreModels.BusinessEntities
{
    public class UserGroupMembershipEntity : BICoreModels.Interfaces.IUserGroupMembership
    {
        public string UserName { get; set; }

        public string GroupName { get; set; }
    }
}
