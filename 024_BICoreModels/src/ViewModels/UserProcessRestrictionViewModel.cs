/*
 * Adds a user ID and an associated group ID to a process restriction.
 */
namespace BICoreModels.ViewModels
{
    public class UserProcessRestrictionViewModel : ProcessRestrictionViewModel
    {
        public string UserID { get; set; }

        public string AssociatedGroupID { get; set; }
    }
}
