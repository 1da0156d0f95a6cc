/*
 * Holds page-setup values as a plain class with auto-properties, with no base type, identity logic
 * or validation. In place of six header and footer sections it has single HeaderText, FooterText
 * and ReportFooterText strings, plus three on/off flags for report name, printed date and page
 * number.
 */
namespace ORMModels.DomainModels
{
    public class ReportPageSetupOld
    {
        public string ID { get; set; }
        public string ReportId { get; set; }

        public BICoreModels.Orientation PaperOrientation { get; set; }

        public BICoreModels.PaperType IndexOfTypePapers { get; set; }

        /// <summary>
        /// These defaults differ from ReportPageSetup's: Height is 8.50, Width is 11.0 and every
        /// margin is 72.0.
        /// </summary>
        public double Height { get; set; } = 8.50;
        public double Width { get; set; } = 11.0;
        public double TopMargin { get; set; } = 72.0;
        public double LeftMargin { get; set; } = 72.0;
        public double BottomMargin { get; set; } = 72.0;
        public double RightMargin { get; set; } = 72.0;
        public bool RepeatColumns { get; set; }
        public int ColumnToRepeat { get; set; }
        public bool ShowTitle { get; set; } = true;
        public bool RepeatTitleOnPages { get; set; }
        public bool ShowColumnsHeader { get; set; } = true;
        public bool RepeatColumnsHeaderOnPages { get; set; }
        public BICoreModels.Units Units { get; set; }

        /// <summary>
        /// All three flags start true, so an object with none of them set has them on.
        /// </summary>
        public bool HeaderReportName { get; set; } = true;
        public bool FooterPrintedDate { get; set; } = true;
        public bool FooterPageNumber { get; set; } = true;

        public string HeaderText { get; set; } = string.Empty;
        
        public string FooterText { get; set; } = string.Empty;

        public string ReportFooterText { get; set; } = string.Empty;
    }
}
