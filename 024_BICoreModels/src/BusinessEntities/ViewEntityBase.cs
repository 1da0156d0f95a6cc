using System.ComponentModel;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Represents an entity from the view type table for reports, dashbords and product process inputs and outputs
    /// </summary>
    public abstract class ViewEntityBase
    {
        public SortOrder SortOrder { get; set; } = SortOrder.ASC;
        /// <summary>
        /// Represents an Item. Can be a column or a group.
        /// </summary>
        public string FieldKey { get; set; }
        /// <summary>
        /// Use this to modify the formatting of a single column or group.
        /// </summary>
        [Description("Use this to modify the formatting of a single column or group.")]
        public ColumnFormattingEntity FieldFormat { get; set; }
    }
}
