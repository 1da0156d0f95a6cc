/*
 * Describes a group by identifier, name and description, with its process role, two integer levels
 * and a combination option string.
 */
namespace BICoreModels.ViewModels
{
    public class GroupViewModel
    {
        public string GroupID { get; set; }

        public string Name { get; set; }

        public string Description { get; set; }

        public ProcessRoleViewModel ProcessRole { get; set; }

        public int DisplayLevel { get; set; }

        public int EditLevel { get; set; }

        public string CombinationOption { get; set; }
    }
}
