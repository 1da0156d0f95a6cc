/*
 * Groups the formatting for one column: text formats for its header, content and total rows, plus
 * a separate number format.
 */
using System.ComponentModel;

namespace BICoreModels.BusinessEntities
{
    public class ColumnFormattingEntity
    {
        public TextFormatEntity HeaderFormat { get; set; }

        /// <summary>
        /// Backing field for ContentFormat. The property only reads and writes it, with no check.
        /// </summary>
        private TextFormatEntity contentFormat;

        [Description("Formatting of the worksheet cell.")]
        public TextFormatEntity ContentFormat
        {
            get { return contentFormat; }
            set { contentFormat = value; }
        }

        public TextFormatEntity TotalRowFormat { get; set; }

        public FieldGlobalFormatEntity NumberFormat { get; set; }
    }
}
