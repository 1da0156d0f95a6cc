using BICoreModels.Enums.Workbook;

namespace BICoreModels.ViewModels
{
    /// <summary>
    /// A single field inside a workbook profile.
    /// </summary>
    public class WorkbookProfileField
    {
        /// <summary>
        /// PROFILE_FIELDS.ID
        /// </summary>
        public string Id { get; set; } = string.Empty;

        /// <summary>
        /// Foreign key to WORKBOOK_PROFILES.ID
        /// </summary>
        public string ProfileId { get; set; }

        /// <summary>
        /// PROFILE_FIELDS.FIELDKEY
        /// </summary>
        public string FieldKey { get; set; }

        /// <summary>
        /// PROFILE_FIELDS.FIELD_ORDER
        /// </summary>
        public int FieldOrder { get; set; } = 1;

        /// <summary>
        /// PROFILE_FIELDS.ORDERBY
        /// </summary>
        public SortOrder OrderBy { get; set; }

        /// <summary>
        /// PROFILE_FIELDS.AGGREGATION
        /// </summary>
        public WorkbookProfileFieldAggregateType Aggregation { get; set; } 

        /// <summary>
        /// PROFILE_FIELDS.GROUPBY
        /// </summary>
        public bool IsGroupBy { get; set; }

    }
}
