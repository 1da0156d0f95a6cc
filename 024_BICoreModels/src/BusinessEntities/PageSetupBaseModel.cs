using System;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Partial Document
    /// </summary>
    public class PageSetupBaseModel
    {
        #region Print Setting
        /// <summary>
        /// Papaer Orientation
        /// </summary>
        public Orientation PaperOrientation { get; set; } = Orientation.Landscape;
        /// <summary>
        /// Index of Pre-Defined Paper
        /// </summary>
        public int IndexOfTypePapers { get; set; } = 0;
        /// <summary>
        /// Index of 'Fit To' for Paper
        /// </summary>
        public int FitTo { get; set; }
        /// <summary>
        /// For Letter Size
        /// </summary>
        public double Height { get; set; } = 612;
        /// <summary>
        /// For Letter Size
        /// </summary>
        public double Width { get; set; } = 792;
        /// <summary>
        /// System Unit
        /// </summary>
        public Units Units { get; set; } = Units.Cm;
        /// <summary>
        /// Margins
        /// </summary>
        public double TopMargin { get; set; } = 70.87;
        /// <summary>
        /// Margins
        /// </summary>
        public double RightMargin { get; set; } = 28.35;
        /// <summary>
        /// Margins
        /// </summary>
        public double BottomMargin { get; set; } = 56.69;
        /// <summary>
        /// Margins
        /// </summary>
        public double LeftMargin { get; set; } = 28.35;
        /// <summary>
        /// Header Margin 
        /// </summary>
        public double HeaderMargin { get; set; } = 14.17;
        /// <summary>
        /// Footer Margin
        /// </summary>
        public double FooterMargin { get; set; } = 14.17;
        /// <summary>
        /// Zoom
        /// </summary>
        public double Zoom { get; set; } = 100;
        /// <summary>
        /// Header Section (Begin)
        /// </summary>
        public string HeaderLeftSection { get; set; } = string.Empty;
        /// <summary>
        /// Header Section (Begin)
        /// </summary>
        public string HeaderMiddleSection { get; set; } = string.Empty;
        /// <summary>
        /// Header Section (Begin)
        /// </summary>
        public string HeaderRightSection { get; set; } = string.Empty;
        /// <summary>
        /// Footer Section (Begin)
        /// </summary>
        public string FooterLeftSection { get; set; } = string.Empty;
        /// <summary>
        /// Footer Section (Begin)
        /// </summary>
        public string FooterMiddleSection { get; set; } = string.Empty;
        /// <summary>
        /// Footer Section (Begin)
        /// </summary>
        public string FooterRightSection { get; set; } = string.Empty;
        #endregion

        #region Excel
        /// <summary>
        /// Header Custom Text Place
        /// </summary>
        public string ExcelHeaderCustomText { get; set; } = string.Empty;
        /// <summary>
        /// Footer Custom Text Place
        /// </summary>
        public string ExcelFooterCustomText { get; set; } = string.Empty;

        public bool ShowDataModelNameForExcel { get; set; }
        public bool ShowViewDashboardReportNameForExcel { get; set; }
        public bool ExcelFilterDesc { get; set; }
        /// <summary>
        /// Enable Auto Outline for Excel
        /// </summary>
        public bool EnableAutoOutlineForExcel { get; set; } = true;
        public bool ShowDateTimeForExcel { get; set; }
        #endregion
    }
}
