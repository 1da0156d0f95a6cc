/*
 * One sort field, given by key, original key and sort order.
 */
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace BICoreModels.BusinessEntities
{
    public class SortBaseOnFieldEntity
    {
        public string FieldKey { get; set; }

        /// <summary>
        /// Marked required for data-annotation validation, unlike FieldKey, which has no attribute.
        /// </summary>
        [Required]
        [Description("Should contain the same as the FieldKey unless the view has pivots.")]
        public string OriginalFieldKey { get; set; }

        public SortOrder SortOrder { get; set; }
    }
}
