/*
 * Data label and tooltip settings for a chart view. By default fonts are Arial at 11 and 12,
 * tooltips are visible and auto-fit is on.
 */
namespace BICoreModels.BusinessEntities
{
    public class ViewChartSettings
    {
        #region DATA LABEL
        public ChartLabelPosition LabelPosition { get; set; }

        /// <summary>
        /// Starts as a new instance, so a fresh object has a non-null margin.
        /// </summary>
        public ChartLabelMarginEntity LabelMargin { get; set; } = new();

        public double LabelRotation { get; set; }

        public double LabelDistance { get; set; } = 20;

        public ChartLabelAlign LabelAlign { get; set; }

        public string LabelFontFamily { get; set; } = "Arial";

        public double LabelFontSize { get; set; } = 11;
        #endregion

        #region TOOLTIP
        public string TooltipFontFamily { get; set; } = "Arial";

        public double TooltipFontSize { get; set; } = 12;

        public bool IsTooltipVisible { get; set; } = true;

        public bool AutoFit { get; set; } = true;

        /// <summary>
        /// Tooltip type is kept as an index that starts at 2.
        /// </summary>
        public int TooltipTypeIndex { get; set; } = 2;
        #endregion
    }
}
