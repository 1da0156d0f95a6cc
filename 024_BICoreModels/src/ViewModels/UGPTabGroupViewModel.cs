/*
 * Holds a group's ID, name, role name and description.
 */
namespace BICoreModels.ViewModels
{
    public class UGPTabGroupViewModel
    {
        public string GroupID { get; set; }
        public string Name { get; set; }
        public string RoleName { get; set; }
        public string Description { get; set; }
    }
}
