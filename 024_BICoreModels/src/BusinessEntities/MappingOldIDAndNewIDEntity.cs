/*
 * Records how an item's old ID maps to its new ID, forming a tree through Children, with
 * FoldersForProcess as a second nested list and ParentID pointing upward.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class MappingOldIDAndNewIDEntity
    {
        public string OldID { get; set; }
        public string NewID { get; set; }
        public List<MappingOldIDAndNewIDEntity> Children { get; set; } = new List<MappingOldIDAndNewIDEntity>();
        public List<MappingOldIDAndNewIDEntity> FoldersForProcess { get; set; } = new List<MappingOldIDAndNewIDEntity>();
        /// <summary>
        /// "-1" is kept whenever no parent is given, which covers every constructor except the one
        /// taking parentID.
        /// </summary>
        public string ParentID { get; set; } = "-1";
        public MappingOldIDAndNewIDEntity()
        {
        }
        public MappingOldIDAndNewIDEntity(string oldID, string newID)
        {
            this.OldID = oldID;
            this.NewID = newID;
        }
        /// <summary>
        /// Replaces the default empty Children with the caller's list reference, so passing null
        /// leaves Children null.
        /// </summary>
        public MappingOldIDAndNewIDEntity(string oldID, string newID, List<MappingOldIDAndNewIDEntity> childrenList)
        {
            this.OldID = oldID;
            this.NewID = newID;
            this.Children = childrenList;
        }
        public MappingOldIDAndNewIDEntity(string oldID, string newID, string parentID)
        {
            this.OldID = oldID;
            this.NewID = newID;
            this.ParentID = parentID;
        }
    }
}
