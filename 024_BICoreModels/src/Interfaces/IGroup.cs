/*
 * A group with string ID, name and description, declared on its own without IEntity.
 */
namespace BICoreModels.Interfaces
{
    public interface IGroup
    {
        string ID { get; set; }

        string GroupName { get; set; }

        string Description { get; set; }
    }
}
