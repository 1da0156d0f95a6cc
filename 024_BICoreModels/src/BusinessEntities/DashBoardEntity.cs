/*
 * Describes a dashboard tree entry: ID and parent ID, description, lock flag, item type, sequence,
 * owner and publish target with display names, the on-open behaviour, and selection page and
 * prompt IDs.
 */
namespace BICoreModels.BusinessEntities
{
    public class DashBoardEntity
    {
        public int DBoardId { get; set; }
        public int DBoardParentId { get; set; }
        public string DBoardDescription { get; set; }
        public bool IsDashBoardLocked { get; set; }
        public DashBoardTypeItem DBItemType { get; set; }
        public int DBoardSequence { get; set; }
        public string DBoardOwner { get; set; }
        public string DBoardOwnerName { get; set; }
        public string DBoardPublishFor { get; set; }
        public string DBoardPublishForName { get; set; }
        public OnOpenType OnOpen { get; set; }
        public string SelectionPageID { get; set; }
        public string PromptID { get; set; }
    }
}
