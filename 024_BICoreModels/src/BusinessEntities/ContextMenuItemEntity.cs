/*
 * Describes a context menu entry: header text plus the item, view group and sub-type codes it
 * applies to, keyed by Id through [Key].
 */
using BICoreModels.Interfaces;
using System.ComponentModel.DataAnnotations;

namespace BICoreModels.BusinessEntities
{
    public class ContextMenuItemEntity
    {
        [Key]
        public int Id { get; set; }
        public string HeaderText { get; set; }
        
        public CommandCenterTypeItem TypeItem { get; set; }
        public CommandCenterTypeViewGroup TypeView { get; set; }
        public CommandCenterTypeViewSubType TypeViewSub { get; set; }
    }
}
