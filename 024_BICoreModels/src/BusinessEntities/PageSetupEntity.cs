/*
 * Page setup for exports. It extends the base setup with Excel header and footer switches, PDF
 * line-repeat options and PowerPoint repeat options. The constructor then overwrites base values
 * with a landscape page, margins and units. Two sets of Excel header settings sit side by side.
 * The ones declared here default to true or empty, while the constructor turns the inherited Excel
 * options off or empty.
 */
namespace BICoreModels.BusinessEntities
{
    public class PageSetupEntity : PageSetupBaseModel
    {

        #region EXCEL HEADER
        public double PercentZoom { get; set; } = 100;

        public string Header { get; set; } = string.Empty;

        public bool ProcessName { get; set; } = true;

        public bool ViewName { get; set; } = true;

        public bool FilterDesc { get; set; } = true;

        public string Footer { get; set; } = string.Empty;

        public bool DateTime { get; set; } = true;

        public bool PageNumber { get; set; } = true;

        public bool ShowColunmsHeader { get; set; } = true;
        #endregion

        #region PDF
        public int LineToRepeat { get; set; }

        public bool AutomaticLineRepeat { get; set; }

        public bool GridLines { get; set; }

        public bool WordWrapping { get; set; }

        public bool RepeatColumnsHeaderOnPages { get; set; }

        /// <summary>
        /// Distinct from ShowColunmsHeader above. The constructor sets this one to true, while that
        /// one is true by its initializer.
        /// </summary>
        public bool ShowColumnsHeader { get; set; }
        #endregion

        #region POWER POINT
        public int ColumnToRepeat { get; set; }

        public bool DashboardName { get; set; }

        public bool RepeatColumnHeader { get; set; }
        #endregion

        /// <summary>
        /// The base constructor runs first, so every assignment below overrides whatever it set.
        /// </summary>
        public PageSetupEntity() : base()
        {
            PaperOrientation = Orientation.Landscape;
            IndexOfTypePapers = 0;
            Height = 612;
            // Width is greater than height, which fits the landscape orientation set above.
            Width = 792;
            // Top and bottom margins differ (70.87 and 56.69), left and right share 28.35, and
            // header and footer margins are both 14.17.
            TopMargin = 70.87;
            LeftMargin = 28.35;
            BottomMargin = 56.69;
            RightMargin = 28.35;
            HeaderMargin = 14.17;
            FooterMargin = 14.17;
            // Zoom is an inherited setting separate from PercentZoom. Both start at 100.
            Zoom = 100;
            FitTo = 0;
            LineToRepeat = 0;
            AutomaticLineRepeat = true;
            ColumnToRepeat = 0;
            GridLines = true;
            WordWrapping = true;
            Units = Units.Inches;
            RepeatColumnsHeaderOnPages = false;
            ShowColumnsHeader = true;
            #region  EXCEL HEADER

            // The constructor sets these inherited Excel options to false or empty, unlike the
            // header switches declared in this class.
            ExcelHeaderCustomText = string.Empty;
            ShowDataModelNameForExcel = false;
            ShowViewDashboardReportNameForExcel = false;
            ExcelFilterDesc = false;
            ExcelFooterCustomText = string.Empty;
            ShowDateTimeForExcel = false;
            #endregion

            // The only inherited Excel option the constructor turns on.
            EnableAutoOutlineForExcel = true;
        }
    }
}
