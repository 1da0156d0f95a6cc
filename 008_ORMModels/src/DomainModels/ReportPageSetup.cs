/*
 * Stores the page and export settings of one report as an aggregate root keyed by a string id. The
 * settings cover orientation, paper type, size, margins, repeated columns and headers, scaling,
 * text for six header and footer sections, and Excel-specific flags. Each property is a plain
 * wrapper over a private field, with no validation. The field initializers are the defaults a
 * caller sees through the parameterless constructor. The long constructor overwrites every one of
 * them, so its caller must pass any default it wants to keep.
 */
namespace ORMModels.DomainModels
{
    public class ReportPageSetup : BICoreModels.DomainModel.Entity<string>, BICoreModels.DomainModel.IAggregateRoot
    {
        /// <summary>
        /// Insight.Database's RecordId marks ID as position 0 and ReportId as position 1 of the key
        /// Insight uses to identify this record when mapping results. ID itself only forwards to
        /// the base Id.
        /// </summary>
        [Insight.Database.RecordId(0)]
        public string ID
        {
            get { return base.Id; }
            set { base.Id = value; }
        }
        /// <summary>
        /// Starts as an empty string, not null, when the object is built through the parameterless
        /// constructor.
        /// </summary>
        private string reportId = string.Empty;
        [Insight.Database.RecordId(1)]
        public string ReportId
        {
            get { return this.reportId; }
            set { this.reportId = value; }
        }

        /// <summary>
        /// Portrait is set explicitly. IndexOfTypePapers and Units below have no initializer, so
        /// they start at their enum's zero value.
        /// </summary>
        private BICoreModels.Orientation paperOrientation = BICoreModels.Orientation.Portrait;
        public BICoreModels.Orientation PaperOrientation
        {
            get { return this.paperOrientation; }
            set { this.paperOrientation = value; }
        }                  

        /// <summary>
        /// The paper type is stored under the name IndexOfTypePapers and comes from the
        /// constructor's paperType argument.
        /// </summary>
        private BICoreModels.PaperType indexOfTypePapers;
        public BICoreModels.PaperType IndexOfTypePapers
        {
            get { return this.indexOfTypePapers; }
            set { this.indexOfTypePapers = value; }
        }

        /// <summary>
        /// Default size is Height 612 and Width 792. Nothing here ties these numbers to Units,
        /// keeps the margins inside the page or requires positive values.
        /// </summary>
        private double height = 612;
        public double Height
        {
            get { return height; }
            set { height = value; }
        }
        private double width = 792;
        public double Width
        {
            get { return width; }
            set { width = value; }
        }
        private double topMargin = 70.87;
        public double TopMargin
        {
            get { return topMargin; }
            set { topMargin = value; }
        }
        private double leftMargin = 28.35;
        public double LeftMargin
        {
            get { return leftMargin; }
            set { leftMargin = value; }
        }
        private double bottomMargin = 56.69;
        public double BottomMargin
        {
            get { return bottomMargin; }
            set { bottomMargin = value; }
        }
        private double rightMargin = 28.35;
        public double RightMargin
        {
            get { return rightMargin; }
            set { rightMargin = value; }
        }
        private bool repeatColumns;
        public bool RepeatColumns
        {
            get { return repeatColumns; }
            set { repeatColumns = value; }
        }
        /// <summary>
        /// ColumnToRepeat defaults to 0 and is stored as given whether or not RepeatColumns is on;
        /// nothing here links the two.
        /// </summary>
        private int columnToRepeat;
        public int ColumnToRepeat
        {
            get { return columnToRepeat; }
            set { columnToRepeat = value; }
        }
        /// <summary>
        /// The title and the column header are shown by default, but neither repeats on later pages
        /// until RepeatTitleOnPages or RepeatColumnsHeaderOnPages is set.
        /// </summary>
        private bool showTitle = true;
        public bool ShowTitle
        {
            get { return showTitle; }
            set { showTitle = value; }
        }
        private bool _repeatTitleOnPages;
        public bool RepeatTitleOnPages
        {
            get { return this._repeatTitleOnPages; }
            set { this._repeatTitleOnPages = value; }
        }
        private bool showColumnsHeader = true;
        public bool ShowColumnsHeader
        {
            get { return showColumnsHeader; }
            set { showColumnsHeader = value; }
        }
        private bool repeatColumnsHeaderOnPages;
        public bool RepeatColumnsHeaderOnPages
        {
            get { return repeatColumnsHeaderOnPages; }
            set { repeatColumnsHeaderOnPages = value; }
        }
        private BICoreModels.Units units;
        public BICoreModels.Units Units
        {
            get { return this.units; }
            set { this.units = value; }
        }
        /// <summary>
        /// FitTo defaults to 0 and Zoom to 100. Both are stored independently, so nothing here
        /// decides which one wins when both are set.
        /// </summary>
        private int fitTo;
        public int FitTo
        {
            get { return fitTo; }
            set { fitTo = value; }
        }
        private double zoom = 100;
        public double Zoom
        {
            get { return zoom; }
            set { zoom = value; }
        }
        private double headerMargin = 14.17;
        public double HeaderMargin
        {
            get { return headerMargin; }
            set { headerMargin = value; }
        }
        private double footerMargin = 14.17;
        public double FooterMargin
        {
            get { return footerMargin; }
            set { footerMargin = value; }
        }

        /// <summary>
        /// The six header and footer section strings default to empty rather than null, but the
        /// long constructor or a setter can still store null.
        /// </summary>
        private string headerLeftSection = string.Empty;
        public string HeaderLeftSection
        {
            get { return this.headerLeftSection; }
            set { this.headerLeftSection = value; }
        }
        private string headerMiddleSection = string.Empty;
        public string HeaderMiddleSection
        {
            get { return this.headerMiddleSection; }
            set { this.headerMiddleSection = value; }
        }
        private string headerRightSection = string.Empty;
        public string HeaderRightSection
        {
            get { return this.headerRightSection; }
            set { this.headerRightSection = value; }
        }
        private string footerLeftSection = string.Empty;
        public string FooterLeftSection
        {
            get { return this.footerLeftSection; }
            set { this.footerLeftSection = value; }
        }
        private string footerMiddleSection = string.Empty;
        public string FooterMiddleSection
        {
            get { return this.footerMiddleSection; }
            set { this.footerMiddleSection = value; }
        }
        private string footerRightSection = string.Empty;
        public string FooterRightSection
        {
            get { return this.footerRightSection; }
            set { this.footerRightSection = value; }
        }      
        /// <summary>
        /// The Excel fields below default to empty text and false flags, except
        /// EnableAutoOutlineForExcel, which starts true.
        /// </summary>
        private string excelHeaderCustomText = string.Empty;
        public string ExcelHeaderCustomText
        {
            get { return this.excelHeaderCustomText; }
            set { this.excelHeaderCustomText = value; }
        }
        private bool showDataModelNameForExcel;
        public bool ShowDataModelNameForExcel
        {
            get { return this.showDataModelNameForExcel; }
            set { this.showDataModelNameForExcel = value; }
        }
        private bool showViewDashboardReportNameForExcel;
        public bool ShowViewDashboardReportNameForExcel
        {
            get { return this.showViewDashboardReportNameForExcel; }
            set { this.showViewDashboardReportNameForExcel = value; }
        }
        private bool excelFilterDesc;
        public bool ExcelFilterDesc
        {
            get { return this.excelFilterDesc; }
            set { this.excelFilterDesc = value; }
        }
        private string excelFooterCustomText = string.Empty;
        public string ExcelFooterCustomText
        {
            get { return this.excelFooterCustomText; }
            set { this.excelFooterCustomText = value; }
        }
        private bool showDateTimeForExcel;
        public bool ShowDateTimeForExcel
        {
            get { return this.showDateTimeForExcel; }
            set { this.showDateTimeForExcel = value; }
        }
        private bool enableAutoOutlineForExcel = true;
        public bool EnableAutoOutlineForExcel
        {
            get { return this.enableAutoOutlineForExcel; }
            set { this.enableAutoOutlineForExcel = value; }
        }

        /// <summary>
        /// Leaves every property at its initializer default, and this constructor assigns no id.
        /// </summary>
        public ReportPageSetup()
        {
        }
        /// <summary>
        /// The parameter order does not follow the property order: the margins come top, left,
        /// right, bottom, and all are doubles, so swapped arguments compile without error. Some
        /// names differ as well: paperType fills IndexOfTypePapers, showColumnHeader fills
        /// ShowColumnsHeader and repeatColumnHeader fills RepeatColumnsHeaderOnPages.
        /// </summary>
        public ReportPageSetup(string id, string reportId, BICoreModels.Orientation paperOrientation, BICoreModels.PaperType paperType, double height,
            double width, double topMargin, double leftMargin, double rightMargin, double bottomMargin,
            double headerMargin, double footerMargin, bool repeatColumns,
            int columnToRepeat, bool showTitle, bool repeatTitleOnPages, bool showColumnHeader,
            bool repeatColumnHeader, BICoreModels.Units units, int fitTo, double zoom ,
            string headerLeftSection, string headerMiddleSection, string headerRightSection,
            string footerLeftSection, string footerMiddleSection, string footerRightSection, string excelHeaderCustomText,
            bool showDataModelNameForExcel, bool showViewDashboardReportNameForExcel,
            bool excelFilterDesc, string excelFooterCustomText, bool showDateTimeForExcel,
            bool enableAutoOutlineForExcel)
        {
            // Every assignment goes through the public setter, so no initializer default survives
            // this constructor, and a null string argument replaces the empty default.
            ID = id;
            ReportId = reportId;
            PaperOrientation = paperOrientation;
            IndexOfTypePapers = paperType;
            Height = height;
            Width = width;
            TopMargin = topMargin;
            LeftMargin = leftMargin;
            // RightMargin is assigned before BottomMargin, following the parameter order; the
            // order has no effect because the setters are independent.
            RightMargin = rightMargin;
            BottomMargin = bottomMargin;
            HeaderMargin = headerMargin;
            FooterMargin = footerMargin;
            RepeatColumns = repeatColumns;
            ColumnToRepeat = columnToRepeat;
            ShowTitle = showTitle;
            RepeatTitleOnPages = repeatTitleOnPages;
            ShowColumnsHeader = showColumnHeader;
            RepeatColumnsHeaderOnPages = repeatColumnHeader;
            Units = units;
            FitTo = fitTo;
            // Zoom and FitTo are copied as given, so a zero zoom is not replaced by the default
            // 100.
            Zoom = zoom;
            HeaderLeftSection = headerLeftSection;
            HeaderMiddleSection = headerMiddleSection;
            HeaderRightSection = headerRightSection;
            FooterLeftSection = footerLeftSection;
            FooterMiddleSection = footerMiddleSection;
            FooterRightSection = footerRightSection;
            ExcelHeaderCustomText = excelHeaderCustomText;
            ShowDataModelNameForExcel = showDataModelNameForExcel;
            ShowViewDashboardReportNameForExcel = showViewDashboardReportNameForExcel;
            ExcelFilterDesc = excelFilterDesc;
            ExcelFooterCustomText = excelFooterCustomText;
            ShowDateTimeForExcel = showDateTimeForExcel;
            EnableAutoOutlineForExcel = enableAutoOutlineForExcel;
        }
    }
}
