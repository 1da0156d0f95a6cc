/*
 * Pairs a group ID with an array of member entries.
 */
namespace BICoreModels.ViewModels
{
    public class GroupMembersViewModel
    {
        public string GroupID { get; set; }
        public MemberViewModel[] GroupMembers { get; set; }
    }
}
