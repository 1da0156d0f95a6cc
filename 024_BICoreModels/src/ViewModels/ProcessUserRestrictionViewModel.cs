/*
 * Adds a user's ID and full name to a per-process restriction entry.
 */
namespace BICoreModels.ViewModels
{
    public class ProcessUserRestrictionViewModel : UserAndGroupRestrictionViewModel
    {
        public string UserID { get; set; }

        public string FullName { get; set; }
    }
}
