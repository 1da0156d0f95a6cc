/*
 * Represents a node in the command center tree, identified by string IDs; every string property
 * starts as empty rather than null, so a new instance needs no null checks.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class CommandCenterItemEntity : ICommandCenterItem
    {      
        public string CommandCenterItemID { get; set; } = string.Empty;
        public string CommandCenterItemType { get; set; } = string.Empty;
        public string ResourceID { get; set; } = string.Empty;
        public string ParentID { get; set; } = string.Empty;
        public string FolderName { get; set; } = string.Empty;
        public bool HasChildren { get; set; }
    }
}
