/*
 * Holds a group's string ID, name and description as plain properties.
 */
namespace BICoreModels.BusinessEntities
{
    public class GroupEntity : BICoreModels.Interfaces.IGroup
    {
        public string Description { get; set; }
        public string GroupName { get; set; }
        public string ID { get; set; }
    }
}
