/*
 * Builds a tree of organizer items, each node with its ids, parent id and process id, description,
 * item and field types, sort order and field key; Children starts empty, so children can be added
 * at once.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class OrganizerEntity
    {
        public OrganizerEntity()
        {
        }

        public string UId { get; set; }

        public string OrgId { get; set; }

        public int OrgParentProcessId { get; set; }

        public string OrgParentId { get; set; }

        public string OrgDesc_Item { get; set; }

        public OrgTypeItem OrgType_Item { get; set; }

        public DataFieldTypeGroup OrgType_Field { get; set; }

        public SortOrder OrgSortOrder { get; set; }

        public string OrgFieldKey { get; set; }

        public List<OrganizerEntity> Children { get; set; } = new List<OrganizerEntity>();
    }
}
