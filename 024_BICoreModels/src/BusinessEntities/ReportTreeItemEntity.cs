/*
 * Describes one node of a report tree by its parent ID and position among its siblings, along with
 * its type, description, owner and publish setting.
 */
namespace BICoreModels.BusinessEntities
{
    public class ReportTreeItemEntity
    {
        public string ID { get; set; }
        public ItemType Type { get; set; }
        public string ParentId { get; set; }
        public string Description { get; set; }
        public int SequenceInParent { get; set; }
        public string Owner { get; set; }
        public string OwnerName { get; set; }
        public string PublishFor { get; set; }
    }
}
