/*
 * Describes a command center item row: identity, parent and process links, ordering, ownership,
 * publishing target, lock state and type codes.
 */
using System.ComponentModel.DataAnnotations;

using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class CommandCenterEntity
    {
        /// <summary>
        /// [Key] from DataAnnotations marks ID_Item as the entity's key.
        /// </summary>
        [Key]
        public int ID_Item { get; set; }
        public int ParentProcessId { get; set; }
        public bool IsInsideProcess { get; set; }
        public string Desc_Item { get; set; }
        public int ParentId { get; set; }
        public bool HasChild { get; set; }
        public int Sequence { get; set; }
        public string Owner { get; set; }
        public string OwnerName { get; set; }
        public string PublishFor { get; set; }
        public string PublishForName { get; set; }
        public bool IsViewLocked { get; set; }
        public CommandCenterTypeItem Type_Item { get; set; }
        public CommandCenterTypeView Type_View { get; set; }
        public CommandCenterTypeViewSubType Type_View_Sub { get; set; }
    }
}
