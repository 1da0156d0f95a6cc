/*
 * Pairs a workbook item ID with the ID of a group it is published to.
 */
namespace BICoreModels.ViewModels
{
    public class GroupPublishedWorkbook
    {
        public GroupPublishedWorkbook(string itemId, string groupId)
        {
            ItemId = itemId;
            GroupId = groupId;
        }

        public GroupPublishedWorkbook()
        {
        }

        public string ItemId { get; set; }
        public string GroupId { get; set; }
    }
}
