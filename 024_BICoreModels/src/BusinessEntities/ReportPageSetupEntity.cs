/*
 * Extends PageSetupEntity with flags for showing the title and the column headers, and for
 * repeating them, or the columns, across pages.
 */
namespace BICoreModels.BusinessEntities
{
    public class ReportPageSetupEntity : PageSetupEntity
    {
        public bool ShowTitle { get; set; }
        public bool RepeatTitleOnPages { get; set; }
        public bool ShowColumnsHeader { get; set; }
        public bool RepeatColumnsHeaderOnPages { get; set; }
        public bool RepeatColumns { get; set; }

        public ReportPageSetupEntity()
        {
        }
    }
}
