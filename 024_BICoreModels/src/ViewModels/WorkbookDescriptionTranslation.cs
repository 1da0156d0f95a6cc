/*
 * One translation of a workbook item's description, keyed by language ID.
 */
using BICoreModels.Enums;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ViewModels
{
    public class WorkbookDescriptionTranslation
    {
        /// <summary>
        /// WORKBOOK_ITEM_TRANSLATIONS.LANGUAGE_ID
        /// </summary>
        public string LanguageId { get; set; }

        /// <summary>
        /// WORKBOOK_ITEM_TRANSLATIONS.DESCR
        /// </summary>
        public string Description { get; set; }

        public WorkbookDescriptionTranslation()
        {

        }

        /// <summary>
        /// Sets both fields. Nothing checks for null or empty values.
        /// </summary>
        public WorkbookDescriptionTranslation(string languageId, string description)
        {
            LanguageId = languageId;
            Description = description;
        }
    }
}
