/*
 * Holds a group's ID, name and description for the restrictions listing.
 */
namespace BICoreModels.ViewModels
{
    public class RestrictionsTabGroupViewModel
    {
        public string GroupID { get; set; }

        public string Name { get; set; }

        public string Description { get; set; }
    }
}
