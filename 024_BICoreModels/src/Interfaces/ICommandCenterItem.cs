/*
 * Declares a command center tree node: its id, type, linked resource, folder name, parent id and
 * whether it has children.
 */
namespace BICoreModels.Interfaces
{
    public interface ICommandCenterItem
    {
        string CommandCenterItemID { get; set; }
        string CommandCenterItemType { get; set; }
        string ResourceID { get; set; }
        string FolderName { get; set; }
        string ParentID { get; set; }
        bool HasChildren { get; set; }
    }
}
