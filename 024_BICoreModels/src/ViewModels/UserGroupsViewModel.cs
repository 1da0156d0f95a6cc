/*
 * Lists groups for a user: each GroupsForUserViewModel carries a group's ID, name and description,
 * plus whether the user is a member.
 */
namespace BICoreModels.ViewModels
{
    public class GroupsForUserViewModel
    {
        public string GroupID { get; set; }
        public string GroupName { get; set; }
        public string Description { get; set; }

        public bool IsMember { get; set; }
    }

    public class UserGroupsViewModel
    {
        public string UserID { get; set; }
        public GroupsForUserViewModel[] Groups { get; set; }
    }
}
