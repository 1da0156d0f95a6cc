/*
 * Row for group membership listings: a user's ID and full name with an IsMember flag. The
 * four-argument constructor fills exactly these three properties.
 */
namespace BICoreModels.Views
{
    /// <summary>
    /// Group User View Model
    /// </summary>
    public class GroupMemberView
    {
        public GroupMemberView()
        { }

        public GroupMemberView(string userID, string userFullName, string roleName, bool isMember)
        {
            IsMember = isMember;
            UserFullName = userFullName;
            UserID = userID;
        }

        public string UserID { get; set; }

        public string UserFullName { get; set; }

        public bool IsMember { get; set; }
    }
}
