/*
 * Base role shape, an ID, name and description, used by the general and process role subtypes.
 */
namespace BICoreModels.ViewModels
{
    public class RoleViewModel
    {
        public string RoleID { get; set; }

        public string Name { get; set; }

        public string Description { get; set; }
    }
}
