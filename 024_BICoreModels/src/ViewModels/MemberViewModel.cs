/*
 * Holds a user's ID and full name together with a membership flag.
 */
namespace BICoreModels.ViewModels
{
    public class MemberViewModel
    {
        public string UserID { get; set; }
        public string UserFullName { get; set; }
        public bool IsMember { get; set; }
    }
}
