using System.Collections.Generic;
using BICoreModels.BusinessEntities;
using BICoreModels.Enums;

namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Base for saved workbook profiles.
    /// </summary>
    public class WorkbookProfile
    {
        /// <summary>
        /// Primary Key for WORKBOOK_PROFILES table
        /// </summary>
        public string Id { get; set; } = string.Empty;

        /// <summary>
        /// DESCRIPTION
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Foreign Key for WORKBOOK_PROFILES table
        /// </summary>
        public string ProcessId { get; set; }

        /// <summary>
        /// Foreign Key for WORKBOOK_PROFILES.PROFILE_ID and PROFILE_FIELDS.PROFILE_ID
        /// </summary>
        public string WorkbookId { get; set; }

        /// <summary>
        /// IS_DEFAULT
        /// </summary>
        public bool IsDefault { get; set; }

        /// <summary>
        /// Multilang Description
        /// </summary>
        public List<MultilangResourceEntity> DescriptionTranslations { get; set; } = new List<MultilangResourceEntity>();

        /// <summary>
        /// Has no initializer, unlike DescriptionTranslations, so it is null until assigned.
        /// Callers must check it before iterating.
        /// </summary>
        public List<WorkbookProfileField> Fields { get; set; }
    }
}
