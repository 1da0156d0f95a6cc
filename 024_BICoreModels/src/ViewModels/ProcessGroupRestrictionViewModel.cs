/*
 * Adds a group's ID and name to a per-process restriction entry.
 */
namespace BICoreModels.ViewModels
{
    public class ProcessGroupRestrictionViewModel : UserAndGroupRestrictionViewModel
    {
        public string GroupID { get; set; }

        public string GroupName { get; set; }
    }
}
