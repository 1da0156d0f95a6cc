using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Data;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Xml.Serialization;
using BICoreModels.Interfaces;
using Newtonsoft.Json;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Properties without an initializer start at their type default on a plain new ViewEntity, so
    /// a constructed instance and one from GetBaseViewEntity differ widely; for example
    /// ChartYAxisTickCount is 0 in the first and 12 in the second, and GaugeSize is 0 against 250.
    /// No setter validates its value, so ranges and pairings described below hold only because the
    /// code that fills them keeps them.
    /// </summary>
    public class ViewEntity : IViewElement
    {
        #region Multilanguage

        public string LanguageCodeContent { get; set; }

        #endregion

        #region Basic Properties

        /// <summary>
        /// Stored as a string whose initial text is "0"; GetBaseViewEntity assigns the same text
        /// again, so both ways of creating a view agree on it.
        /// </summary>
        public string ViewVersion { get; set; } = "0";

        /// <summary>
        /// Neither an initializer nor GetBaseViewEntity assigns GroupsFormatting or
        /// ColumnsFormatting, so both start null and code that reads them has to allow for that.
        /// </summary>
        public ColumnFormattingEntity GroupsFormatting { get; set; }

        public ColumnFormattingEntity ColumnsFormatting { get; set; }

        // NOV/23/2009 - View ID
        public string GuidID { get; set; } = string.Empty;

        // SEP/2013 - Version to generate BestSlice named view data tables
        public int BestSliceVersion { get; set; } = -1;

        /// <summary>
        /// ViewId is separate from GuidID: GetBaseViewEntity sets GuidID to the empty string but
        /// leaves ViewId null.
        /// </summary>
        public string ViewId { get; set; }

        /// <summary>
        /// ProcessId is only a key string; the field lookups in this class go through the Process
        /// object instead, and nothing in this class fills Process from this value.
        /// </summary>
        public string ProcessId { get; set; }

        public string Description { get; set; }

        public string ParentFolderIdInTreeMenu { get; set; }

        public string SequenceInParentFolderInTreeMenu { get; set; }

        public string Version { get; set; }

        public string PublishFor { get; set; }

        public string PublishForName { get; set; }

        /// <summary>
        /// GetBaseViewEntity starts views with the definition locked, whereas a plain new
        /// ViewEntity leaves this false.
        /// </summary>
        public bool DefinitionLocked { get; set; }

        public bool IsPromptView { get; set; }

        public bool IsMobileView { get; set; }

        public string Owner { get; set; }

        /// <summary>
        /// ViewType is what IsFromWorkSheet and IsExpandableType test. ViewSubType uses the same
        /// CommandCenterTypeViewSubType enumeration as the stock chart source types and the combo
        /// series type.
        /// </summary>
        public CommandCenterTypeView ViewType { get; set; }

        public CommandCenterTypeViewSubType ViewSubType { get; set; }

        public OnOpenType OnOpen { get; set; }

        public int OnDemandLevel { get; set; } = 0;

        public double Zoom { get; set; }

        public int Page { get; set; }

        // Items per page
        public int ItemsPerPage { get; set; }

        public int FrozenColumnCount { get; set; }

        #endregion

        #region Chart Properties

        /// <summary>
        /// Chart's name
        /// </summary>
        /// <value>Chart's name</value>
        public string ChartName { get; set; }

        /// <summary>
        /// Shows the X Axis
        /// </summary>
        /// <value>Shows the X Axis</value>
        public bool ChartXAxisShow { get; set; }

        /// <summary>
        /// Shows the X Axis' grid
        /// </summary>
        /// <value>Shows the X Axis' grid</value>
        public bool ChartXAxisGridShow { get; set; }

        /// <summary>
        /// Shows the Y Axis
        /// </summary>
        /// <value>Shows the Y Axis</value>
        public bool ChartYAxisShow { get; set; }

        /// <summary>
        /// Shows the Y Axis' grid
        /// </summary>
        /// <value>Shows the Y Axis' grid</value>
        public bool ChartYAxisGridShow { get; set; }

        /// <summary>
        /// Is Y Axis on right side?
        /// </summary>
        /// <value>
        /// <c>true</c> to use Y axis on right side <c>false</c> to user otherwise
        /// </value>
        public bool ChartYAxisOnRight { get; set; }

        /// <summary>
        /// Chart's X axis title
        /// </summary>
        /// <value>Chart's X axis title</value>
        public string ChartXAxisTitle { get; set; }

        /// <summary>
        /// Chart's Y axis title
        /// </summary>
        /// <value>Chart's Y axis title</value>
        public string ChartYAxisTitle { get; set; }

        /// <summary>
        /// Chart's Y axis format index
        /// </summary>
        /// <value>Chart's Y axis format index</value>
        public int ChartYAxisFormatIndex { get; set; }

        /// <summary>
        /// Chart's Y axis format decimals index
        /// </summary>
        /// <value>Chart's Y axis format decimals index</value>
        public int ChartYAxisFormatDecimalsIndex { get; set; }

        /// <summary>
        /// Chart's X axis format index
        /// </summary>
        /// <value>Chart's X axis format index</value>
        public int ChartXAxisFormatIndex { get; set; }

        /// <summary>
        /// Chart's X axis format decimals index
        /// </summary>
        /// <value>Chart's X axis format decimals index</value>
        public int ChartXAxisFormatDecimalsIndex { get; set; }

        /// <summary>
        /// Chart's X axis description format (0: DescriptionOnly, 1:CodeOnly, 2:CodeAndDescription, 3:DescriptionAndCode)
        /// </summary>
        /// <value>Chart's X axis description format (0: DescriptionOnly, 1:CodeOnly, 2:CodeAndDescription, 3:DescriptionAndCode)</value>
        public int ChartXAxisDescriptionFormat { get; set; }

        /// <summary>
        /// Chart's labels show/hide property
        /// </summary>
        /// <value>
        ///     <c>true</c> to show otherwise <c>false</c>.
        /// </value>
        public bool ChartShowLabelsShow { get; set; }

        /// <summary>
        /// Chart's percent of total labels show/hide property
        /// </summary>
        /// <value>
        ///     <c>true</c> to show otherwise <c>false</c>.
        /// </value>
        public bool ChartShowPercentOfTotalLabelsShow { get; set; }

        /// <summary>
        /// Chart's percent Of Total Label Format Decimals Index
        /// </summary>
        /// <value>Chart's percent Of Total Label Format Decimals Index</value>
        public int ChartPercentOfTotalLabelFormatDecimalsIndex { get; set; }

        /// <summary>
        /// Chart's show labels index
        /// </summary>
        /// <value>Chart's show labels index</value>
        public int ChartShowLabelsIndex { get; set; }

        /// <summary>
        /// Chart's label format index
        /// </summary>
        /// <value>Chart's label format index</value>
        public int ChartLabelFormatIndex { get; set; }

        /// <summary>
        /// Chart's label format decimals
        /// </summary>
        /// <value>Chart's label format decimals</value>
        public int ChartLabelFormatDecimalsIndex { get; set; }

        /// <summary>
        /// Chart's label angle rotation
        /// </summary>
        public double ChartLabelAngleRotation { get; set; }

        /// <summary>
        /// Chart's Title Specific
        /// </summary>
        /// <value>Chart's Title Specific</value>
        public string ChartTitleSpecific { get; set; }

        /// <summary>
        /// Chart' title specific show/hide property
        /// </summary>
        /// <value>
        ///     <c>true</c> to show otherwise <c>false</c>.
        /// </value>
        public bool ChartTitleSpecificShow { get; set; }

        /// <summary>
        /// Chart's title name show/hide property
        /// </summary>
        /// <value>
        ///     <c>true</c> to show otherwise <c>false</c>.
        /// </value>
        public bool ChartTitleNameShow { get; set; }

        /// <summary>
        /// Chart's title level show/hide property
        /// </summary>
        /// <value>
        ///     <c>true</c> to show otherwise <c>false</c>.
        /// </value>
        public bool ChartTitleLevelShow { get; set; }

        /// <summary>
        /// Chart's axis steps
        /// </summary>
        public int ChartXAxisLabelStepNumber { get; set; }

        /// <summary>
        /// Show legend
        /// </summary>
        public bool IsChartLegendShow { get; set; }

        /// <summary>
        /// Chart's legend marker shape
        /// </summary>
        public ChartLegendMarkerShape ChartLegendItemMarkerShape { get; set; }

        /// <summary>
        /// Chart's Y axis tick count
        /// </summary>
        public int ChartYAxisTickCount { get; set; }

        /// <summary>
        /// Chart's Y axis auto scale enabled ?
        /// </summary>
        public bool ChartYAxisAutoScaleEnabled { get; set; }

        /// <summary>
        /// Chart's Y axis max
        /// </summary>
        public double ChartYAxisMax { get; set; }

        /// <summary>
        /// Chart's Y axis min
        /// </summary>
        public double ChartYAxisMin { get; set; }

        /// <summary>
        /// Chart Y axis in logarithmic scale
        /// </summary>
        public bool IsChartYAxisLogarithmic { get; set; }

        /// <summary>
        /// Chart Animation time
        /// </summary>
        public int ChartAnimationTime { get; set; }

        /// <summary>
        /// Show Line Points
        /// </summary>
        public bool ChartShowLinePoints { get; set; }

        /// <summary>
        /// Enable Animation
        /// </summary>
        public bool ChartAnimationEnabled { get; set; }
        #endregion

        #region Chart -Scatter Properties
        /// <summary>
        /// Scatter Chart X Axis Field Key
        /// </summary>
        public string ScatterChartXAxisFieldKey { get; set; }

        /// <summary>
        /// Scatter Chart Y Axis Field Key
        /// </summary>
        public string ScatterChartYAxisFieldKey { get; set; }

        #endregion

        #region Chart - Bubble Properties
        /// <summary>
        /// Bubble Chart Axis Field Key
        /// </summary>
        public string BubbleChartAxisFieldKey { get; set; }
        #endregion

        #region Chart - Candle Properties
        /// <summary>
        /// Candle Chart CloseField Key
        /// </summary>
        public string CandleChartCloseFieldKey { get; set; }
        #endregion

        #region Chart- Navigation Props
        /// <summary>
        /// Navigation Chart Date Time Field key
        /// </summary>
        public string NavigationChartDateTimeFieldkey { get; set; }
        #endregion

        // Funnel Chart properties
        /// <summary>
        /// Funnel Chart - Dynamic Slope 
        /// </summary>
        public bool ChartFunnelDynamicSlope { get; set; }

        /// <summary>
        /// Funnel Chart - Dynamic Heigh
        /// </summary>
        public bool ChartFunnelDynamicHeight { get; set; }

        /// <summary>
        /// Funnel Chart - Neck Ratio
        /// </summary>
        public double ChartFunnelNeckRatio { get; set; }

        /// <summary>
        /// Donut Chart - Thickness
        /// </summary>
        public double ChartDonutThickness { get; set; }

        /// <summary>
        /// GetBaseViewEntity gives these two X-axis settings the base values 0 and 60.
        /// </summary>
        public int ChartXAxisStartAngle { get; set; }

        public int ChartXAxisMajorUnit { get; set; }

        /// <summary>
        /// The marked-zone settings all have initializers, and GetBaseViewEntity then sets start
        /// and end to 0.0, the zone hidden, a background colour and opacity 0.7. It copies all five
        /// into the default combo axis, so changing one of these defaults also changes that axis.
        /// </summary>
        public double ChartMarkedZoneStartY { get; set; } = 0.0;
        public double ChartMarkedZoneEndY { get; set; } = 0.0;
        public bool ChartShowMarkedZone { get; set; } = false;
        public string ChartMarkedZoneBackground { get; set; }
        public double ChartMarkedZoneOpacity { get; set; }

        #region Font Settings

        /// <summary>
        /// Chart Title Font Size
        /// </summary>
        public FontSize ChartTitleFontSize { get; set; }

        /// <summary>
        /// Chart Title Font Family
        /// </summary>
        public string ChartTitleFontFamily { get; set; }

        /// <summary>
        /// Chart Title Font Style
        /// </summary>
        public string ChartTitleFontStyle { get; set; }

        /// <summary>
        /// Chart Title Font Weight
        /// </summary>
        public string ChartTitleFontWeight { get; set; }

        /// <summary>
        /// Axes' Title Font Size
        /// </summary>
        public FontSize AxisTitleFontSize { get; set; }

        /// <summary>
        /// Axes' Title Font Family
        /// </summary>
        public string AxisTitleFontFamily { get; set; }

        /// <summary>
        /// Axes' Title Font Style
        /// </summary>
        public string AxisTitleFontStyle { get; set; }

        /// <summary>
        /// Axes' Title Font Weight
        /// </summary>
        public string AxisTitleFontWeight { get; set; }

        /// <summary>
        /// Axes' Label Font Size
        /// </summary>
        public FontSize AxisLabelFontSize { get; set; }

        /// <summary>
        /// Legend's Label Font Size
        /// </summary>
        public FontSize LegendFontSize { get; set; }

        /// <summary>
        /// Chart proportion percent
        /// </summary>
        public int ChartProportionPercent { get; set; }

        /// <summary>
        /// Axes' Label Font Family
        /// </summary>
        public string AxisLabelFontFamily { get; set; }

        /// <summary>
        /// Axes' Label Font Style
        /// </summary>
        public string AxisLabelFontStyle { get; set; }

        /// <summary>
        /// Axes' Label Font Weight
        /// </summary>
        public string AxisLabelFontWeight { get; set; }

        #endregion

        #region Chart Total

        /// <summary>
        /// Show Total
        /// </summary>
        public bool ChartTotalShowTotal { get; set; }

        /// <summary>
        /// Chart's Total format index
        /// </summary>
        /// <value>Chart's Total format index</value>
        public int ChartTotalFormatIndex { get; set; }

        /// <summary>
        /// Chart's Total decimal places for format
        /// </summary>
        /// <value>Chart's Total decimal places for format</value>
        public int ChartTotalDecimalPlaces { get; set; }

        /// <summary>
        /// Chart's Total Font Color
        /// </summary>
        /// <value>Chart's Total Font Color</value>
        public string ChartTotalFontColor { get; set; }

        /// <summary>
        /// Chart's Total Font Bold
        /// </summary>
        /// <value>Chart's Total Font Bold</value>
        public bool ChartTotalBold { get; set; }

        /// <summary>
        /// Chart's Total Font Italic
        /// </summary>
        /// <value>Chart's Total Font Italic</value>
        public bool ChartTotalItalic { get; set; }

        /// <summary>
        /// Chart's Total show custom title
        /// </summary>
        /// <value>Chart's Total show custom title</value>
        public bool ChartTotalShowCustomTitle { get; set; }

        /// <summary>
        /// Chart's Total custom title
        /// </summary>
        /// <value>Chart's Total custom title</value>
        public string ChartTotalCustomTitle { get; set; }

        /// <summary>
        /// Chart's Total custom title position
        /// </summary>
        /// <value>Chart's Total custom title position</value>
        public LegendPosition ChartTotalCustomTitlePosition { get; set; }

        /// <summary>
        /// Chart's Total custom title font color
        /// </summary>
        /// <value>Chart's Total custom title font color</value>
        public string ChartTotalCustomTitleFontColor { get; set; }

        /// <summary>
        /// Chart's Total custom title font bold
        /// </summary>
        /// <value>Chart's Total custom title font bold</value>
        public bool ChartTotalCustomTitleBold { get; set; }

        /// <summary>
        /// Chart's Total custom title font italic
        /// </summary>
        /// <value>Chart's Total custom title font italic</value>
        public bool ChartTotalCustomTitleItalic { get; set; }

        #endregion

        #region StockChart Properties

        /// <summary>
        /// Stock Chart Source Type
        /// </summary>
        /// <value>Stock Chart Source Type</value>
        public CommandCenterTypeViewSubType StockChartDataType { get; set; }

        /// <summary>
        /// Stock Chart navigator Source Type
        /// </summary>
        public CommandCenterTypeViewSubType StockChartNavigatorType { get; set; }

        /// <summary>
        /// Stock Chart navigator Field Key
        /// </summary>
        public string StockChartNavigatorFieldKey { get; set; }

        /// <summary>
        /// Stock Chart navigator Time From
        /// </summary>
        public DateTime StockChartNavigatorFrom { get; set; }

        /// <summary>
        /// Stock Chart navigator Time To
        /// </summary>
        public DateTime StockChartNavigatorTo { get; set; }

        #endregion

        #region ComboChart Properties

        /// <summary>
        /// Combo Chart Series
        /// </summary>
        /// <value>Combo chart series</value>
        public List<ChartSeriesEntity> ComboChartSeries { get; set; }

        /// <summary>
        /// Combo chart axes
        /// </summary>
        public List<ChartAxisEntity> ComboChartAxes { get; set; }

        #endregion

        #region View Properties

        public bool IsNew { get; set; }

        /// <summary>
        /// Best Slice ID (Personal View)
        /// </summary>
        public int BestSliceID { get; set; } = 0;

        /// <summary>
        /// Current Multidimensional View's BestSlice
        /// </summary>
        public OlapCubeBestSliceView BestSlice { get; set; }

        /// <summary>
        /// Current Slice's Field
        /// </summary>
        public string SliceField { get; set; }

        /// <summary>
        /// Gets or sets the view theme.
        /// </summary>
        /// <value>
        /// The view theme.
        /// </value>
        public CaltetixTheme ViewTheme { get; set; }

        /// <summary>
        /// Gets or sets the kendo ui view theme.
        /// </summary>
        public KendoTheme KendoViewTheme { get; set; }

        /// <summary>
        /// Gets or sets the view legend position.
        /// </summary>
        /// <value>
        /// The view legend position.
        /// </value>
        public LegendPosition ViewLegendPosition { get; set; }

        /// <summary>
        /// GetBaseViewEntity assigns neither AutoRefreshEnabled nor AutoRefreshTime, so a base view
        /// has auto refresh off and an interval of 0 seconds.
        /// </summary>
        public bool AutoRefreshEnabled { get; set; }

        /// <summary>
        /// Interval in seconds to autorefresh data 
        /// </summary>
        public int AutoRefreshTime { get; set; }
        #endregion

        #region Gauge properties
        /// <summary>
        /// Gauge settings are flat properties rather than one nested object; GetBaseViewEntity
        /// gives each a start value in its gauge region, such as size 250 with auto fit on and the
        /// Circle gauge type.
        /// </summary>
        public double GaugeSize { get; set; }
        public bool GaugeAutoFitEnabled { get; set; }
        public CaltetixGaugeType GaugeType { get; set; }
        public int GaugeMargin { get; set; }
        public CaltetixGaugeOrientation GaugeOrientation { get; set; }
        /// <summary>
        /// GaugeShowFirst is an integer (4 in the base view) kept beside IsGaugeShowFirstActive
        /// (true); the base grid is 2 columns by 3 rows.
        /// </summary>
        public int GaugeShowFirst { get; set; }
        public int GaugeNumberOfColumns { get; set; }
        public int GaugeNumberOfRows { get; set; }
        public CaltetixGaugeScaleObjectLocation GaugeMajorTicksLocation { get; set; }
        public CaltetixGaugeScaleObjectLocation GaugeMiddleTicksLocation { get; set; }
        public CaltetixGaugeScaleObjectLocation GaugeMinorTicksLocation { get; set; }
        public CaltetixGaugeScaleObjectLocation GaugeLabelsLocation { get; set; }
        /// <summary>
        /// The label font size is a double (11 in the base view), while header, footer, title and
        /// value sizes further down use the FontSize enumeration.
        /// </summary>
        public double GaugeLabelsFontSize { get; set; }
        /// <summary>
        /// Each tick level has its own count; the base view uses 5 major, 2 middle and 5 minor
        /// ticks.
        /// </summary>
        public int GaugeMajorTicksCount { get; set; }
        public int GaugeMiddleTicksCount { get; set; }
        public int GaugeMinorTicksCount { get; set; }
        /// <summary>
        /// GaugeMin and GaugeMax form a fixed scale of 0 to 1500 in the base view, where
        /// GaugeAutoScaleEnabled is false, IsGaugeScaleFromField is true and GaugeFieldScale, a
        /// field key, is empty.
        /// </summary>
        public double GaugeMax { get; set; }
        public double GaugeMin { get; set; }
        public bool GaugeAutoScaleEnabled { get; set; }
        public bool IsGaugeScaleFromField { get; set; }
        public double GaugeRangeWidth { get; set; }
        public CaltetixGaugeScaleObjectLocation GaugeRangeLocation { get; set; }
        public bool IsGaugeShowFirstActive { get; set; }
        /// <summary>
        /// GaugeRangeMins, GaugeRangeMaxes and GaugeRangeColors are filled by GetBaseViewEntity as
        /// parallel arrays of equal length, where one index across the three describes one range.
        /// </summary>
        public double[] GaugeRangeMins { get; set; }
        public double[] GaugeRangeMaxes { get; set; }
        public string[] GaugeRangeColors { get; set; }
        public string GaugeNeedleColor { get; set; }
        public string GaugeMarkerColor { get; set; }
        public string GaugeBarColor { get; set; }
        public string GaugeLegendColor { get; set; }
        public string GaugeLegendFontColor { get; set; }
        public bool IsGaugeHeaderVisible { get; set; }
        public bool IsGaugeFooterVisible { get; set; }
        public string GaugeHeaderText { get; set; }
        public string GaugeFooterText { get; set; }
        /// <summary>
        /// The needle, bar and marker field keys all start empty in the base view, and of these
        /// three indicators only the needle starts visible.
        /// </summary>
        public string GaugeNeedleField { get; set; }
        public string GaugeBarField { get; set; }
        public string GaugeMarkerField { get; set; }
        public string GaugeFieldScale { get; set; }
        public CaltetixGaugeScaleObjectLocation GaugeMarkerLocation { get; set; }
        public CaltetixGaugeScaleObjectLocation GaugeBarLocation { get; set; }
        public bool IsGaugeNeedleVisible { get; set; }
        public bool IsGaugeMarkerVisible { get; set; }
        public bool IsGaugeBarVisible { get; set; }
        /// <summary>
        /// In the base view the marker's relative height and width start at 0.1 and the bar's start
        /// and end widths at 0.05.
        /// </summary>
        public double GaugeMarkerRelativeHeight { get; set; }
        public double GaugeMarkerRelativeWidth { get; set; }
        public double GaugeBarStartWidth { get; set; }
        public double GaugeBarEndWidth { get; set; }
        public bool IsGaugeGroupVisible { get; set; }
        public LegendPosition GaugeGroupLocation { get; set; }
        public bool IsGaugeLegendVisible { get; set; }
        public bool IsGaugeBordersShown { get; set; }
        public LegendPosition GaugeLegendLocation { get; set; }
        /// <summary>
        /// The base multiplier is 1; the base view also shows min and max, uses the human-friendly
        /// form and does not show values as percentages.
        /// </summary>
        public double GaugeScaleMultiplier { get; set; }
        public bool GaugeDisplayMinAndMax { get; set; }
        public bool GaugeHumanFriendly { get; set; }
        public bool GaugeIsShownAsPercentage { get; set; }
        public FontSize GaugeHeaderFontSize { get; set; }
        public FontSize GaugeFooterFontSize { get; set; }
        public FontSize GaugeTitleFontSize { get; set; }
        public bool IsGaugeValueVisible { get; set; }

        public string GaugeGroupColor { get; set; }
        public string GaugeValueColor { get; set; }
        public string GaugeHeaderColor { get; set; }
        public string GaugeFooterColor { get; set; }
        public FontSize GaugeValueFontSize { get; set; }

        /// <summary>
        /// HeaderTextAlignment gets its base value, left, in the complex sparkline region of
        /// GetBaseViewEntity, not with the gauge defaults where it is declared.
        /// </summary>
        public TextAlignment HeaderTextAlignment { get; set; }


        #endregion

        #region Sparkline properties
        /// <summary>
        /// In the base view SparklineSize is 250 and both group keys are empty strings.
        /// </summary>
        public double SparklineSize { get; set; }
        public string SparklineGroup { get; set; }
        public string SparklineRowGroup { get; set; }
        #endregion

        #region Complex Sparkline properties
        /// <summary>
        /// Complex sparkline sizes start at 100 for rows and for columns and at 15 for the header.
        /// </summary>
        public double ComplexSparklineRowSize { get; set; }
        public double ComplexSparklineHeaderSize { get; set; }
        public double ComplexSparklineColumnSize { get; set; }
        #endregion

        /// <summary>
        /// The base value is the lower-case text "bold", while the chart font style and weight
        /// defaults use capitalised words such as "Normal" and "Bold".
        /// </summary>
        public string FontStyle { get; set; }
        #region Multilang Properties

        // NOV/4/2016 - Description Multilang
        public List<MultilangResourceEntity> DescriptionMultilang { get; set; } = new List<MultilangResourceEntity>();
        /// <summary>
        /// Each translatable text has its own multilingual list, created empty by its initializer,
        /// so entries can be added without a null check unless a caller has replaced a list with
        /// null.
        /// </summary>
        public List<MultilangResourceEntity> ColumnHeaderMultilang { get; set; } = new List<MultilangResourceEntity>();
        public List<MultilangResourceEntity> ColumnGroupHeaderMultilang { get; set; } = new List<MultilangResourceEntity>();
        public List<MultilangResourceEntity> ChartTitleSpecificMultilang { get; set; } = new List<MultilangResourceEntity>();
        public List<MultilangResourceEntity> ChartTotalCustomTitleMultilang { get; set; } = new List<MultilangResourceEntity>();
        public List<MultilangResourceEntity> ChartXAxisTitleMultilang { get; set; } = new List<MultilangResourceEntity>();
        public List<MultilangResourceEntity> ChartYAxisTitleMultilang { get; set; } = new List<MultilangResourceEntity>();
        public List<MultilangResourceEntity> ChartNameMultilang { get; set; } = new List<MultilangResourceEntity>();

        #endregion

        #region Worksheet Properties

        // SEP/15/2011 - Worksheet Header
        public bool WorksheetHeaderHide { get; set; }

        /// <summary>
        /// In the base view WorksheetGroupsHeaderOverridden is false and WorksheetGroupsHeaderLabel
        /// is empty; translations of that label live in WorksheetGroupsHeaderLabelMultilangs, which
        /// starts as an empty list.
        /// </summary>
        public bool WorksheetGroupsHeaderOverridden { get; set; }

        public string WorksheetGroupsHeaderLabel { get; set; }

        public List<MultilangResourceEntity> WorksheetGroupsHeaderLabelMultilangs { get; set; } = new List<MultilangResourceEntity>();

        public bool WorksheetHeaderBorder { get; set; }

        public string WorksheetHeaderFontColor { get; set; }

        public string WorksheetHeaderBackgroundColor { get; set; }

        /// <summary>
        /// Worksheet header and total font sizes are plain integers (14 in the base view), unlike
        /// chart font sizes, which use the FontSize enumeration.
        /// </summary>
        public int WorksheetHeaderFontSize { get; set; }

        public bool WorksheetHeaderBold { get; set; }

        public bool WorksheetHeaderItalic { get; set; }

        public bool WorksheetHeaderUnderline { get; set; }

        public bool WorksheetSplitGroupsDescription { get; set; }

        public bool WorksheetFreezeGroupColumn { get; set; }

        /// <summary>
        /// Both group column widths are stored as strings and GetBaseViewEntity does not set them,
        /// so they start null.
        /// </summary>
        public string WorksheetGroupCodeColumnWidth { get; set; }

        public string WorksheetGroupDescriptionColumnWidth { get; set; }

        // SEP/15/2011 - Worksheet Total
        public bool WorksheetTotalHide { get; set; }

        /// <summary>
        /// The base view shows the total (WorksheetTotalHide false) and does not place it on top.
        /// </summary>
        public bool WorksheetTotalTop { get; set; }

        public string WorksheetTotalFontColor { get; set; }

        public string WorksheetTotalBackgroundColor { get; set; }

        public int WorksheetTotalFontSize { get; set; }

        public bool WorksheetTotalBold { get; set; }

        public bool WorksheetTotalItalic { get; set; }

        public bool WorksheetTotalUnderline { get; set; }

        /// <summary>
        /// Total line thicknesses start at 1, and the base view draws vertical total lines but not
        /// horizontal ones.
        /// </summary>
        public int WorksheetTotalHorizontalThickness { get; set; }

        public int WorksheetTotalVerticalThickness { get; set; }

        public string WorksheetTotalLabel { get; set; }

        public bool WorksheetTotalVerticalLines { get; set; }

        public bool WorksheetTotalHorizontalLines { get; set; }

        public TextAlignment WorksheetTotalAlignment { get; set; }

        // SEP/15/2011 - Worksheet Body
        public bool WorksheetBodyHide { get; set; }

        public string WorksheetContentFontColor { get; set; }

        /// <summary>
        /// The five numbered content levels and WorksheetContentLastLevel are separate colour
        /// strings; the base view gives all six the same value.
        /// </summary>
        public string WorksheetContentLvl1 { get; set; }

        public string WorksheetContentLvl2 { get; set; }

        public string WorksheetContentLvl3 { get; set; }

        public string WorksheetContentLvl4 { get; set; }

        public string WorksheetContentLvl5 { get; set; }

        public string WorksheetContentLastLevel { get; set; }

        public bool WorksheetContentVerticalLine { get; set; }

        public bool WorksheetContentHorizontalLine { get; set; }

        /// <summary>
        /// This worksheet ReverseData is separate from the CommonProperty.ReverseData that
        /// InitializeDynamicLabel sets on the dynamic label group; both start false.
        /// </summary>
        public bool ReverseData { get; set; }

        public bool WorksheetAlterPivot { get; set; }

        /// <summary>
        /// WorksheetGroupFitToContent is an int, not a bool, with a base value of 0;
        /// WorksheetImageHeight starts at 30.
        /// </summary>
        public int WorksheetGroupFitToContent { get; set; }

        public int WorksheetImageHeight { get; set; }

        public bool WorksheetFitToContainer { get; set; }

        public bool WorksheetEditMode { get; set; }

        public bool WorksheetAutoSave { get; set; }

        public bool WorksheetIsHidden { get; set; }

        /// <summary>
        /// Unlike the other worksheet flags, this one has an initializer, so a plain new ViewEntity
        /// also gets true; GetBaseViewEntity assigns true again.
        /// </summary>
        public bool WorksheetGlobalBorder { get; set; } = true;

        #endregion

        #region TreeMap properties

        /// <summary>
        /// The base view uses the squarified layout.
        /// </summary>
        public TreeMapLayout TreeMapLayout { get; set; }

        #endregion

        #region View State Properties

        /// <summary>
        /// The four panel visibility flags start true in the base view, and IsShowPivotTotalFront
        /// starts false.
        /// </summary>
        public bool IsGroupPanelVisible { get; set; }

        public bool IsColumnPanelVisible { get; set; }

        public bool IsPivotPanelVisible { get; set; }

        public bool IsFilterAreaVisible { get; set; }

        public bool IsShowPivotTotalFront { get; set; }

        public bool IsMandatoryFilterConverted { get; set; }

        /// <summary>
        /// Every field lookup passes through Process: GetField, the measure index methods and the
        /// column counting methods call Process.GetField directly or through GetField.
        /// GetBaseViewEntity never assigns Process, so any of these that reaches a lookup throws
        /// NullReferenceException while it is null; with empty Columns and Groups no lookup
        /// happens.
        /// </summary>
        public ProcessEntity Process { get; set; }

        /// <summary>
        /// A non-null OnDemand alone makes IsLoadOnDemand true. Its GroupField selects the level:
        /// null or empty means the last level, any other value names the group being loaded.
        /// GetGroupByProcessFieldList and GetGroupFieldIndex check OnDemand before OnExpand.
        /// </summary>
        public OnDemandEntity OnDemand { get; set; }

        /// <summary>
        /// IsOnExpand counts OnExpand as active only when SelectedGroupField is non-empty, but
        /// GetGroupByProcessFieldList and GetGroupFieldIndex test only for non-null and for
        /// GroupFields entries, so their results also change when SelectedGroupField is empty.
        /// </summary>
        public OnExpandEntity OnExpand { get; set; }

        public OnDataEntryUpdateEntity OnDataEntryUpdate { get; set; }

        public PivotEntity MainPivotEntity { get; set; }

        /// <summary>
        /// Both IDs are set to empty strings in the base view rather than left null.
        /// </summary>
        public string SelectionPageID { get; set; }

        public string PromptID { get; set; }

        public string ViewRestrictions { get; set; }

        public bool IsSampleMode { get; set; }

        public bool LoadAllDataMode { get; set; }

        public bool IsForceLoadAll { get; set; }

        public bool IsDistributed { get; set; }

        public NavigatorElementType ContainerType { get; set; }

        public string ContainerId { get; set; }

        #endregion

        #region Word Cloud Properties

        /// <summary>
        /// Word cloud settings are mostly strings even where they hold numbers such as font sizes,
        /// steps, orientation and zoom; InitializeWordCloud gives them their base values.
        /// </summary>
        public List<string> WordCloudColors { get; set; }
        public string WordCloudStepColor { get; set; }
        public string WordCloudFontSizeMin { get; set; }
        public string WordCloudFontSizeMax { get; set; }
        public string WordCloudStepSize { get; set; }
        public string WordCloudShape { get; set; }
        public string WordCloudColorFieldKey { get; set; }
        public string WordCloudSizeFieldKey { get; set; }
        public bool WordCloudisShowlegend { get; set; }
        public string WordCloudFontFamily { get; set; }
        public string WordCloudFontWeight { get; set; }
        public string WordCloudOrientationMin { get; set; }
        public string WordCloudOrientationMax { get; set; }
        public string WordCloudBackgroudColors { get; set; }
        public string WordCloudTextLegendColor { get; set; }
        public string WordCloudContainerLegendColor { get; set; }
        public string WordCloudZoom { get; set; }

        #endregion

        #region Dynamic Label Properties

        /// <summary>
        /// The flat dynamic label settings get their base values in GetBaseViewEntity (font sizes
        /// 14, margins 10 and 2, items 240 by 50), while the nested DynamicLabelProperty is built
        /// separately by InitializeDynamicLabel.
        /// </summary>
        public string DynLblTitle { get; set; }
        public string DynLblValuesFieldKey { get; set; }
        public string DynLblValues1FieldKey { get; set; }
        public double DynLblTitleFontSize { get; set; }
        public double DynLblLabelsFontSize { get; set; }
        public double DynLblLabels1FontSize { get; set; }
        public double DynamicLabelItemsMargin { get; set; }
        public bool DynLblShowValueIndicator { get; set; }
        public bool DynLblShowValue1Indicator { get; set; }
        public CaltetixGaugeOrientation DynLblValuesOrientation { get; set; }
        public double DynLblValuesMargin { get; set; }
        public double DynLabelItemWidth { get; set; }
        public double DynLabelItemHeight { get; set; }
        public DynamicLabelGobalProperty DynamicLabelProperty { get; set; }

        #endregion

        #region Properties

        /// <summary>
        /// Gets or sets the columns.
        /// </summary>
        /// <value>
        /// The columns.
        /// </value>
        public List<ViewColumnEntity> Columns { get; set; } = new List<ViewColumnEntity>();

        /// <summary>
        /// SpecialColumns is created empty here and replaced by another empty list in
        /// GetBaseViewEntity; Columns, Groups, Pivots, Sheets, ColumnRules and PivotSortColumns
        /// keep their initializer lists.
        /// </summary>
        public List<ViewSpecialColumnEntity> SpecialColumns { get; set; } = new List<ViewSpecialColumnEntity>();
        /// <summary>
        /// Gets or sets the groups.
        /// </summary>
        /// <value>
        /// The groups.
        /// </value>
        public List<ViewGroupEntity> Groups { get; set; } = new List<ViewGroupEntity>();

        /// <summary>
        /// Gets or sets the pivots.
        /// </summary>
        /// <value>
        /// The pivots.
        /// </value>
        public List<ViewPivotEntity> Pivots { get; set; } = new List<ViewPivotEntity>();

        /// <summary>
        /// Gets or sets the sheets.
        /// </summary>
        /// <value>
        /// The sheets.
        /// </value>
        public List<ViewSheetEntity> Sheets { get; set; } = new List<ViewSheetEntity>();

        /// <summary>
        /// Gets or sets the filters.
        /// </summary>
        /// <value>
        /// The filters.
        /// </value>
        public FiltersEntity Filters { get; set; } = new FiltersEntity();

        /// <summary>
        /// Gets or sets the column rules.
        /// </summary>
        /// <value>
        /// The column rules.
        /// </value>
        public List<ColumnRuleEntity> ColumnRules { get; set; } = new List<ColumnRuleEntity>();

        /// <summary>
        /// Gets or sets the pivot's sort columns.
        /// </summary>
        /// <value>
        /// The pivot's sort columns.
        /// </value>
        public List<ViewSortColumnEntity> PivotSortColumns { get; set; } = new List<ViewSortColumnEntity>();


        /// <summary>
        /// Page Setup
        /// </summary>
        public PageSetupEntity PageSetup { get; set; } = new PageSetupEntity();


        /// <summary>
        /// Chart's settings.
        /// </summary>
        /// <value>Chart's settings</value>
        public ViewChartSettings ChartSettings { get; set; } = new ViewChartSettings();

        /// <summary>
        /// Gets or sets the map settings.
        /// </summary>
        /// <value>The maps settings</value>
        public ViewMapSettingsEntity MapSettings { get; set; } = new ViewMapSettingsEntity();

        /// <summary>
        /// Gets or sets the vector map settings.
        /// </summary>
        /// <value>The vector maps settings</value>
        public VectorMapSettings VectorMapSettings { get; set; } = new VectorMapSettings();

        #endregion

        /// <summary>
        /// Returns a new view with the baseline settings. The order of steps matters: chart axis,
        /// label and marked-zone values are assigned before the combo chart block because the
        /// default axis and series copy those values when they are built, so a chart default
        /// assigned after that block would not reach them. Each call generates new Guid strings for
        /// the axis and the series.
        /// </summary>
        public static ViewEntity GetBaseViewEntity()
        {
            var tempReturn = new ViewEntity();

            // Base views start with the definition locked and an empty GuidID.
            tempReturn.DefinitionLocked = true;
            tempReturn.GuidID = string.Empty;
            tempReturn.ViewVersion = "0";
            tempReturn.IsGroupPanelVisible = true;
            tempReturn.IsColumnPanelVisible = true;
            tempReturn.IsPivotPanelVisible = true;
            tempReturn.IsFilterAreaVisible = true;
            tempReturn.IsShowPivotTotalFront = false;

            #region Default Chart Properties
            tempReturn.ChartName = string.Empty;
            tempReturn.ChartXAxisShow = true;
            tempReturn.ChartXAxisGridShow = true;
            tempReturn.ChartYAxisShow = true;
            tempReturn.ChartYAxisGridShow = true;
            tempReturn.ChartXAxisTitle = string.Empty;
            tempReturn.ChartYAxisTitle = string.Empty;
            tempReturn.ChartYAxisFormatIndex = 0;
            tempReturn.ChartYAxisFormatDecimalsIndex = 0;
            tempReturn.ChartXAxisFormatIndex = 0;
            tempReturn.ChartXAxisFormatDecimalsIndex = 0;
            tempReturn.ChartShowLabelsIndex = 0;
            tempReturn.ChartShowLabelsShow = false;
            tempReturn.ChartShowPercentOfTotalLabelsShow = false;
            tempReturn.ChartLabelFormatIndex = 0;
            tempReturn.ChartTitleSpecific = string.Empty;
            tempReturn.ChartTitleSpecificShow = false;
            tempReturn.ChartTitleNameShow = false;
            tempReturn.ChartTitleLevelShow = false;
            // Base chart values: every X-axis label step (1), 12 Y-axis ticks, and Y auto scale on
            // with min and max both 0.0.
            tempReturn.ChartXAxisLabelStepNumber = 1;
            tempReturn.ChartLabelAngleRotation = 0.0;
            tempReturn.ChartLegendItemMarkerShape = ChartLegendMarkerShape.Circle;
            tempReturn.ChartYAxisTickCount = 12;
            tempReturn.ChartYAxisAutoScaleEnabled = true;
            tempReturn.ChartYAxisMax = 0.0;
            tempReturn.ChartYAxisMin = 0.0;
            tempReturn.IsChartYAxisLogarithmic = false;
            tempReturn.ChartAnimationTime = 0;
            tempReturn.ChartShowLinePoints = true;
            tempReturn.ChartAnimationEnabled = false;
            tempReturn.ScatterChartXAxisFieldKey = string.Empty;
            tempReturn.ScatterChartYAxisFieldKey = string.Empty;
            tempReturn.BubbleChartAxisFieldKey = string.Empty;
            tempReturn.CandleChartCloseFieldKey = string.Empty;
            tempReturn.NavigationChartDateTimeFieldkey = string.Empty;
            tempReturn.StockChartNavigatorFieldKey = string.Empty;
            // Paging defaults to 1000 items per page in a base view, where a plain new ViewEntity
            // has 0.
            tempReturn.ItemsPerPage = 1000;
            tempReturn.ChartFunnelDynamicHeight = true;
            tempReturn.ChartFunnelDynamicSlope = false;
            tempReturn.ChartFunnelNeckRatio  = 0.3;
            //Donut Settings
            tempReturn.ChartDonutThickness  = 0.5f;
            tempReturn.ChartXAxisStartAngle = 0;
            tempReturn.ChartXAxisMajorUnit = 60;
            //Marked Zone Settings
            tempReturn.ChartMarkedZoneStartY = 0.0;
            tempReturn.ChartMarkedZoneEndY = 0.0;
            tempReturn.ChartShowMarkedZone = false;
            tempReturn.ChartMarkedZoneBackground = "#FFFFFFFF";
            tempReturn.ChartMarkedZoneOpacity = 0.7;
            #endregion

            #region View Properties

            tempReturn.ViewTheme = CaltetixTheme.OFFICEBLUE;
            tempReturn.KendoViewTheme = KendoTheme.dratalia;
            tempReturn.ViewLegendPosition = LegendPosition.Bottom;
            tempReturn.IsChartLegendShow = true;

            #endregion

            #region Default Font Settings

            tempReturn.LegendFontSize = FontSize.XSmall;

            // CHART
            tempReturn.ChartProportionPercent = 25;
            tempReturn.ChartTitleFontFamily = "Verdana";
            tempReturn.ChartTitleFontSize = FontSize.Large;
            tempReturn.ChartTitleFontStyle = "Normal";
            tempReturn.ChartTitleFontWeight = "Bold";

            #region Totals

            tempReturn.ChartTotalShowTotal = false;
            tempReturn.ChartTotalFormatIndex = 0;
            tempReturn.ChartTotalDecimalPlaces = 2;
            tempReturn.ChartTotalFontColor = "#000000";
            tempReturn.ChartTotalBold = false;
            tempReturn.ChartTotalItalic = false;
            tempReturn.ChartTotalShowCustomTitle = false;
            tempReturn.ChartTotalCustomTitle = string.Empty;
            tempReturn.ChartTotalCustomTitlePosition = LegendPosition.Bottom;
            tempReturn.ChartTotalCustomTitleFontColor = "#000000";
            tempReturn.ChartTotalCustomTitleBold = false;
            tempReturn.ChartTotalCustomTitleItalic = false;
            #endregion

            tempReturn.AxisLabelFontFamily = "Verdana";
            tempReturn.AxisLabelFontSize = FontSize.Small;
            tempReturn.AxisLabelFontStyle = "Normal";
            tempReturn.AxisLabelFontWeight = "Normal";
            tempReturn.AxisTitleFontFamily = "Verdana";
            tempReturn.AxisTitleFontSize = FontSize.Small;
            tempReturn.AxisTitleFontStyle = "Normal";
            tempReturn.AxisTitleFontWeight = "Bold";
            #endregion

            #region Sparkline
            tempReturn.SparklineGroup = string.Empty;
            tempReturn.SparklineRowGroup = string.Empty;
            #endregion

            #region Stock Chart

            // Stock charts start with a combo-series data source and an area-series navigator.
            tempReturn.StockChartDataType = BICoreModels.CommandCenterTypeViewSubType.ComboSeriesDefinition;
            tempReturn.StockChartNavigatorType = BICoreModels.CommandCenterTypeViewSubType.AreaSeriesDefinition;

            #endregion

            #region Combo Chart
            // The default combo axis is named "A1" and takes its Y-axis settings from the flat
            // chart properties assigned above. ChartYAxisOnRight is not assigned in this method,
            // so the axis copies false. The values are copied, not linked: later changes to the
            // flat properties do not reach this axis.
            tempReturn.ComboChartAxes = new List<ChartAxisEntity>()
            {
                new ChartAxisEntity 
                {
                    MarkedZoneBackground = tempReturn.ChartMarkedZoneBackground,
                    MarkedZoneEndY = tempReturn.ChartMarkedZoneEndY,
                    MarkedZoneStartY = tempReturn.ChartMarkedZoneStartY,
                    MarkedZoneOpacity = tempReturn.ChartMarkedZoneOpacity,
                    ShowMarkedZone = tempReturn.ChartShowMarkedZone,
                    YAxisFormatDecimalsIndex = tempReturn.ChartYAxisFormatDecimalsIndex,
                    YAxisFormatIndex = tempReturn.ChartYAxisFormatIndex,
                    YAxisAutoScaleEnabled = tempReturn.ChartYAxisAutoScaleEnabled,
                    YAxisShow = tempReturn.ChartYAxisShow,
                    YAxisGridShow = tempReturn.ChartYAxisGridShow,
                    YAxisOnRight = tempReturn.ChartYAxisOnRight,
                    YAxisTitle = tempReturn.ChartYAxisTitle,
                    YAxisName = "A1",
                    Guid = System.Guid.NewGuid().ToString()
                }
            };
            // The default series "S1" is a bar series with an empty Axis string. Its data item
            // keys come from the scatter, bubble and candle field keys, all empty at this point,
            // and its label settings from the chart label properties.
            // ChartLabelFormatDecimalsIndex and ChartPercentOfTotalLabelFormatDecimalsIndex are
            // not assigned in this method, so the series gets 0 for both.
            tempReturn.ComboChartSeries = new List<ChartSeriesEntity>()
            {
                new ChartSeriesEntity
                    {
                        Guid = System.Guid.NewGuid ().ToString (),
                        Axis = String.Empty,
                        FirstDataItemFieldKey = tempReturn.ScatterChartXAxisFieldKey,
                        SecondDataItemFieldKey = tempReturn.ScatterChartXAxisFieldKey,
                        ThirdDataItemFieldKey = tempReturn.BubbleChartAxisFieldKey,
                        FourthDataItemFieldKey = tempReturn.CandleChartCloseFieldKey,
                        LabelFormatDecimalsIndex = tempReturn.ChartLabelFormatDecimalsIndex,
                        LabelFormatIndex = tempReturn.ChartLabelFormatIndex,
                        LabelsIndex = tempReturn.ChartShowLabelsIndex,
                        SeriesName = "S1",
                        SeriesType = CommandCenterTypeViewSubType.BarSeriesDefinition,
                        ShowLabels = tempReturn.ChartShowLabelsShow,
                        ShowPercentOfTotalLabels = tempReturn.ChartShowPercentOfTotalLabelsShow,
                        PercentOfTotalLabelFormatDecimalsIndex = tempReturn.ChartPercentOfTotalLabelFormatDecimalsIndex,
                        ShowLinePoints = tempReturn.ChartShowLinePoints
                    }
            };
            #endregion

            #region Worksheet Properties

            // SEP/15/2011
            tempReturn.WorksheetGlobalBorder = true;
            tempReturn.WorksheetHeaderBorder = true;
            tempReturn.WorksheetHeaderHide = false;

            // SEP/15/2011
            tempReturn.WorksheetGroupsHeaderOverridden = false;
            tempReturn.WorksheetGroupsHeaderLabel = string.Empty;

            // SEP/21/2011 - Worksheet Header Properties
            tempReturn.WorksheetHeaderFontColor = "#FFFFFF";
            // The worksheet header and total share the same base colours and font size 14; the
            // total differs in starting bold.
            tempReturn.WorksheetHeaderBackgroundColor = "#253342";
            tempReturn.WorksheetHeaderFontSize = 14;
            tempReturn.WorksheetHeaderBold = false;
            tempReturn.WorksheetHeaderItalic = false;
            tempReturn.WorksheetHeaderUnderline = false;

            // SEP/21/2011 - Worksheet Group Properties
            tempReturn.WorksheetFreezeGroupColumn = false;
            tempReturn.WorksheetSplitGroupsDescription = false;



            // SEP/21/2011 - Worksheet Total Properties
            tempReturn.WorksheetTotalTop = false;
            tempReturn.WorksheetTotalHide = false;
            tempReturn.WorksheetTotalFontColor = "#FFFFFF";
            tempReturn.WorksheetTotalBackgroundColor = "#253342";
            tempReturn.WorksheetTotalFontSize = 14;
            tempReturn.WorksheetTotalBold = true;
            tempReturn.WorksheetTotalItalic = false;
            tempReturn.WorksheetTotalUnderline = false;
            tempReturn.WorksheetTotalHorizontalThickness = 1;
            tempReturn.WorksheetTotalVerticalThickness = 1;
            tempReturn.WorksheetTotalVerticalLines = true;
            tempReturn.WorksheetTotalHorizontalLines = false;
            tempReturn.WorksheetTotalLabel = string.Empty;
            // Totals align right by default, while the complex sparkline header further down
            // aligns left.
            tempReturn.WorksheetTotalAlignment = TextAlignment.right;

            // SEP/21/2011 - Worksheet Body Properties
            tempReturn.WorksheetBodyHide = false;
            tempReturn.WorksheetContentFontColor = "#4d4f53";
            tempReturn.WorksheetContentLvl1 = "#FFFFFF";
            tempReturn.WorksheetContentLvl2 = "#FFFFFF";
            tempReturn.WorksheetContentLvl3 = "#FFFFFF";
            tempReturn.WorksheetContentLvl4 = "#FFFFFF";
            tempReturn.WorksheetContentLvl5 = "#FFFFFF";
            tempReturn.WorksheetContentLastLevel = "#FFFFFF";
            tempReturn.WorksheetContentHorizontalLine = false;
            tempReturn.WorksheetContentVerticalLine = true;
            tempReturn.WorksheetImageHeight = 30;
            tempReturn.ReverseData = false;
            tempReturn.WorksheetAlterPivot = false;
            tempReturn.WorksheetGroupFitToContent = 0;
            //Rev 8144 - Configurable Worksheet fit to Container
            tempReturn.WorksheetFitToContainer = false;
            //Rev 8145 - Worksheet Edit Mode
            tempReturn.WorksheetEditMode = false;
            tempReturn.WorksheetAutoSave = false;
            tempReturn.WorksheetIsHidden = false;
            #endregion 

            #region Special Columns - DEC/15/2012

            // DEC/15/2012 - Default Special Columns 
            tempReturn.SpecialColumns = new List<ViewSpecialColumnEntity>();

            #endregion

            #region TreeMap Chart properties

            // SEP/09/2013
            // Default Layout for TreeMap Chart
            tempReturn.TreeMapLayout = TreeMapLayout.squarified;


            #endregion

            #region Gauge Properties

            tempReturn.GaugeSize = 250;
            tempReturn.GaugeAutoFitEnabled = true;
            tempReturn.GaugeType = CaltetixGaugeType.Circle;
            tempReturn.GaugeMargin = 0;
            tempReturn.GaugeOrientation = CaltetixGaugeOrientation.Horizontal;
            tempReturn.GaugeShowFirst = 4;
            tempReturn.GaugeNumberOfColumns = 2;
            tempReturn.GaugeNumberOfRows = 3;
            tempReturn.GaugeMajorTicksLocation = CaltetixGaugeScaleObjectLocation.OverCenter;
            tempReturn.GaugeMiddleTicksLocation = CaltetixGaugeScaleObjectLocation.CenterInside;
            tempReturn.GaugeMinorTicksLocation = CaltetixGaugeScaleObjectLocation.CenterInside;
            tempReturn.GaugeLabelsLocation = CaltetixGaugeScaleObjectLocation.Inside;
            tempReturn.GaugeLabelsFontSize = 11;
            tempReturn.GaugeMajorTicksCount = 5;
            tempReturn.GaugeMiddleTicksCount = 2;
            tempReturn.GaugeMinorTicksCount = 5;
            tempReturn.GaugeScaleMultiplier = 1;
            tempReturn.GaugeDisplayMinAndMax = true;
            tempReturn.GaugeIsShownAsPercentage = false;
            tempReturn.GaugeHumanFriendly = true;
            tempReturn.IsGaugeBordersShown = true;
            tempReturn.GaugeMax = 1500;
            tempReturn.GaugeMin = 0;
            tempReturn.GaugeAutoScaleEnabled = false;
            tempReturn.IsGaugeScaleFromField = true;
            tempReturn.GaugeRangeWidth = 25;
            tempReturn.GaugeRangeLocation = CaltetixGaugeScaleObjectLocation.CenterInside;
            tempReturn.IsGaugeShowFirstActive = true;
            // Index i of these three arrays forms one range. Index 0 runs from 0 to 25, index 1
            // from 25 to 75 and index 2 from 75 to 100, each with the colour at the same index,
            // while indexes 3 and 4 run from 0 to 0. All three arrays are created with five
            // entries so the indexes line up.
            tempReturn.GaugeRangeMins = new double[5] { 0, 25, 75, 0, 0};
            tempReturn.GaugeRangeMaxes = new double[5] { 25, 75, 100, 0, 0 };
            tempReturn.GaugeRangeColors = new string[5] {"#A32E1F","#FCCD3F","#547C5D","#000000","#000000"};
            tempReturn.IsGaugeHeaderVisible = false;
            tempReturn.IsGaugeFooterVisible = false;
            tempReturn.GaugeHeaderText = string.Empty;
            tempReturn.GaugeFooterText = string.Empty;
            tempReturn.GaugeNeedleField = string.Empty;
            tempReturn.GaugeBarField = string.Empty;
            tempReturn.GaugeMarkerField = string.Empty;
            tempReturn.GaugeFieldScale = string.Empty;
            tempReturn.GaugeMarkerRelativeHeight = 0.1;
            tempReturn.GaugeMarkerRelativeWidth = 0.1;
            tempReturn.GaugeBarLocation = CaltetixGaugeScaleObjectLocation.Inside;
            tempReturn.GaugeMarkerLocation = CaltetixGaugeScaleObjectLocation.CenterInside;
            tempReturn.IsGaugeNeedleVisible = true;
            tempReturn.IsGaugeBarVisible = false;
            tempReturn.IsGaugeMarkerVisible = false;
            tempReturn.GaugeBarStartWidth = 0.05;
            tempReturn.GaugeBarEndWidth = 0.05;
            tempReturn.IsGaugeGroupVisible = true;
            tempReturn.GaugeGroupLocation = LegendPosition.Top;
            tempReturn.IsGaugeLegendVisible = true;
            tempReturn.IsGaugeBordersShown = true;
            tempReturn.GaugeLegendLocation = LegendPosition.Bottom;
            tempReturn.GaugeHeaderFontSize =FontSize.Small;
            tempReturn.GaugeFooterFontSize = FontSize.Small;
            tempReturn.GaugeTitleFontSize = FontSize.Medium;
            tempReturn.GaugeValueFontSize = FontSize.Small;
            tempReturn.IsGaugeValueVisible = true;

            tempReturn.GaugeGroupColor = "#000000";
            tempReturn.GaugeValueColor = "#000000";
            tempReturn.GaugeHeaderColor = "#000000";
            tempReturn.GaugeFooterColor = "#000000";

            tempReturn.GaugeLegendColor = "#ffffff";
            tempReturn.GaugeLegendFontColor = "#000000";

            #endregion

            #region Sparkline Properties
            tempReturn.SparklineSize = 250;
            #endregion

            #region Complex Sparkline Properties
            tempReturn.ComplexSparklineHeaderSize = 15;
            tempReturn.ComplexSparklineColumnSize = 100;
            tempReturn.ComplexSparklineRowSize = 100;
            tempReturn.HeaderTextAlignment = TextAlignment.left;
            #endregion

            #region Font Style Properties
            tempReturn.FontStyle = "bold";
            #endregion

            #region Dynamic Label
            tempReturn.DynLblTitle = string.Empty;
            tempReturn.DynLblValuesFieldKey = string.Empty;
            tempReturn.DynLblValues1FieldKey = string.Empty;
            tempReturn.DynLblLabelsFontSize = 14;
            tempReturn.DynLblLabels1FontSize = 14;
            tempReturn.DynLblShowValueIndicator = false;
            tempReturn.DynLblShowValue1Indicator = false;
            tempReturn.DynLblTitleFontSize = 14;
            tempReturn.DynamicLabelItemsMargin = 10;
            tempReturn.DynLblValuesOrientation = CaltetixGaugeOrientation.Horizontal;
            tempReturn.DynLblValuesMargin = 2;
            tempReturn.DynLabelItemWidth = 240;
            tempReturn.DynLabelItemHeight = 50;
            #endregion

            #region Pagesetup
            tempReturn.SelectionPageID = string.Empty;
            tempReturn.PromptID = string.Empty;
            // PageSetup here and Filters below are replaced with new instances of the same types,
            // discarding the ones their property initializers created.
            tempReturn.PageSetup = new PageSetupEntity();
            #endregion
            tempReturn.Filters = new FiltersEntity();
            // The Initialize helpers run last. InitializeDynamicLabel and InitializeWordCloud
            // assign to the entity itself, while the two map helpers get the MapSettings and
            // VectorMapSettings objects created by the property initializers and change them in
            // place, so those objects must not have been replaced with null above.
            InitializeDynamicLabel(tempReturn);
            InitializeWordCloud(tempReturn);
            InitializeMapSettings(tempReturn.MapSettings);
            InitializeVectorMapSettings(tempReturn.VectorMapSettings);

            return tempReturn;
        }

        /// <summary>
        /// Fills an existing map settings object in place rather than creating one. Every field-key
        /// setting starts empty, with four display levels, clusters and drill controls enabled,
        /// road map mode, zoom level 5 and fixed centre longitude and latitude values.
        /// </summary>
        private static void InitializeMapSettings(ViewMapSettingsEntity settings)
        {
            settings.CaptionField = string.Empty;
            settings.DetailInfo1Field = string.Empty;
            settings.DetailInfo2Field = string.Empty;
            settings.DetailInfo3Field = string.Empty;
            settings.DetailInfo4Field = string.Empty;
            settings.DetailInfo5Field = string.Empty;
            settings.LongitudeField = string.Empty;
            settings.LatitudeField = string.Empty;
            settings.PinSizeField = string.Empty;
            settings.PinColorField = string.Empty;
            settings.MarkerIconName = string.Empty;
            settings.DisplayLevelsCount = 4;
            settings.MinLevelColor = "#83B5EA";
            settings.MaxLevelColor = "#314C6A";
            settings.MarkerIconType = MarkerIconType.Simple;
            settings.IsVisibleDrillControls = true;
            settings.IsEnabledClusters = true;
            settings.IsColorPickerEnabled = true;
            settings.IsSizeEdited = true;
            settings.IsTitleInEditMode = true;
            settings.PickedColorString = "#FFFF0000";
            settings.EditedTitle = string.Empty;
            settings.PickedSize = 20;
            settings.MapMode = MapMode.Roadmap;
            settings.ShowLabel = true;
            settings.ZoomLevel = 5;
            settings.CenterLongitude = -97.3212482126264;
            settings.CenterLatitude = 36.8174363084084;
            settings.GroupByFieldKey = string.Empty;
        }

        /// <summary>
        /// Fills an existing vector map settings object in place. Region labels and the legend
        /// start visible and all five region detail fields start empty.
        /// </summary>
        private static void InitializeVectorMapSettings(VectorMapSettings settings)
        {
            settings.MapBackgroundColor = "#FFFFFF";
            settings.RegionLabelColor = "#000000";
            // This value is four comma-separated shadow entries, each an x offset, y offset, blur
            // and colour, in the form CSS text-shadow uses, so it is not a single colour even
            // though the property name ends in Color.
            settings.RegionLabelContourColor = "-1px -1px 0 #ffffff, 1px -1px 0 #ffffff, -1px 1px 0 #ffffff, 1px 1px 0 #ffffff";
            settings.SeriesRegionLowScaleColor = "#DEEBF7";
            settings.SeriesRegionHighScaleColor = "#08519C";
            settings.IsRegionLabelsVisible = true;
            settings.IsShowLegend = true;
            settings.RegionDetailField1 = string.Empty;
            settings.RegionDetailField2 = string.Empty;
            settings.RegionDetailField3 = string.Empty;
            settings.RegionDetailField4 = string.Empty;
            settings.RegionDetailField5 = string.Empty;
        }

        /// <summary>
        /// A view counts as a pivot once one pivot entry exists; a null Pivots list counts as no
        /// pivots and does not throw.
        /// </summary>
        public bool IsPivot()
        {
            return (Pivots != null && Pivots.Count > 0);
        }

        public bool IsPivotWithGroups()
        {
            return (IsPivot() && HasGroups());
        }

        public bool IsPivotWithoutGroups()
        {
            return (IsPivot() && !HasGroups());
        }

        /// <summary>
        /// True for a pivot with groups only at the last load-on-demand level, and for any pivot
        /// without groups. With one pivot and two groups, an OnDemand with an empty GroupField
        /// gives true, an OnDemand.GroupField of "Country" gives false, and a null OnDemand gives
        /// false. With one pivot and no groups the result is true whatever OnDemand holds.
        /// </summary>
        public bool IsPivotLastLevel()
        {
            return (IsPivotWithGroups() && IsLoadOnDemandLastLevel()) || (IsPivotWithoutGroups());
        }

        public bool IsFromWorkSheet()
        {
            return ViewType == CommandCenterTypeView.Worksheet || ViewType == CommandCenterTypeView.WorksheetFilter;
        }

        /// <summary>
        /// Groups without pivots; a view with neither returns false here and false from IsPivot.
        /// </summary>
        public bool IsGroupOnly()
        {
            return HasGroups() && !IsPivot();
        }

        /// <summary>
        /// Same null-tolerant rule as IsPivot: a null list and an empty list both count as no
        /// groups.
        /// </summary>
        public bool HasGroups()
        {
            return (Groups != null && Groups.Count > 0);
        }

        /// <summary>
        /// The &amp;&amp; checks that OnDemand is non-null before GroupField is read. A null or
        /// empty GroupField means the last level, and any other value means a level above it.
        /// </summary>
        public bool IsLoadOnDemandLastLevel()
        {
            return IsLoadOnDemand() && string.IsNullOrEmpty(OnDemand.GroupField);
        }

        public bool IsLoadOnDemandNotLastLevel()
        {
            return IsLoadOnDemand() && !string.IsNullOrEmpty(OnDemand.GroupField);
        }

        public bool IsLoadOnDemand()
        {
            return OnDemand != null;
        }

        /// <summary>
        /// Uses LINQ Count() on GroupFields once IsOnExpand has confirmed OnExpand and its
        /// SelectedGroupField; a null GroupFields makes Count() throw ArgumentNullException. The
        /// last level is the case with no GroupFields entries at all.
        /// </summary>
        public bool IsOnExpandLastLevel()
        {
            return IsOnExpand() && OnExpand.GroupFields.Count() == 0;
        }

        public bool IsOnExpandNotLastLevel()
        {
            return IsOnExpand() && OnExpand.GroupFields.Count() > 0;

        }

        /// <summary>
        /// An OnExpand whose SelectedGroupField is null or empty is not treated as expanding here.
        /// </summary>
        public bool IsOnExpand()
        {
            return (OnExpand != null && !string.IsNullOrEmpty(OnExpand.SelectedGroupField));
        }


        /// <summary>
        /// Six view types are expandable; any other CommandCenterTypeView value falls to default
        /// and returns false.
        /// </summary>
        public bool IsExpandableType()
        {
            switch (ViewType)
            {
                case CommandCenterTypeView.Worksheet:
                case CommandCenterTypeView.Chart:
                case CommandCenterTypeView.Multidimensional:
                case CommandCenterTypeView.WorksheetFilter:
                case CommandCenterTypeView.TreeMap:
                case CommandCenterTypeView.BubbleHierarchyChart:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Creates a new DynamicLabelGobalProperty and then writes into its Group, Title,
        /// Background, Border and orientation members without creating them, so those nested
        /// objects must already exist on a freshly constructed instance; a null one would throw
        /// NullReferenceException at the first assignment.
        /// </summary>
        private static void InitializeDynamicLabel(ViewEntity entity)
        {
            entity.DynamicLabelProperty = new DynamicLabelGobalProperty();

            // A local alias only: every assignment below changes the objects inside
            // entity.DynamicLabelProperty.
            var dynLblPropGroup = entity.DynamicLabelProperty.Group;

            dynLblPropGroup.CommonProperty.FitToContainer = true;
            dynLblPropGroup.CommonProperty.ReverseData = false;
            dynLblPropGroup.Title.Color = "#ffffff";
            dynLblPropGroup.Title.FontSize = "small";
            dynLblPropGroup.Title.FontFamily = "Tahoma";
            dynLblPropGroup.Title.HasBackground = true;
            dynLblPropGroup.Title.ColorBackground = "#305466";
            dynLblPropGroup.Title.IsShow = true;
            dynLblPropGroup.Title.TitleText = string.Empty;
            dynLblPropGroup.Title.IsBold = false;
            dynLblPropGroup.Title.IsItalic = false;

            // The group background is on with margin "1". The border starts off and all four side
            // flags are false, although its colour, width "1" and solid style are filled in.
            dynLblPropGroup.Background.IsBackground = true;
            dynLblPropGroup.Background.BackgroundColor = "#4a768d";
            dynLblPropGroup.Background.Margin = "1";

            dynLblPropGroup.Border.IsBorder = false;
            dynLblPropGroup.Border.BorderColor = "#253342";
            dynLblPropGroup.Border.BorderWidth = "1";
            dynLblPropGroup.Border.BorderStyle = "solid";
            dynLblPropGroup.Border.BorderTopStyle = false;
            dynLblPropGroup.Border.BorderBottomStyle = false;
            dynLblPropGroup.Border.BorderLeftStyle = false;
            dynLblPropGroup.Border.BorderRightStyle = false;

            // All three orientation settings use the flex-direction value "column", which in CSS
            // flexbox stacks items vertically.
            dynLblPropGroup.OrientationGroup.FlexDirection = "column";
            dynLblPropGroup.OrientationColumn.FlexDirection = "column";
            dynLblPropGroup.OrientationTitle.FlexDirection = "column";
        }

        /// <summary>
        /// Sets the word cloud defaults; numbers such as font sizes 10 to 20 and orientation 0 to
        /// 90 are stored as strings. WordCloudColorFieldKey and WordCloudSizeFieldKey are not set
        /// here and stay null.
        /// </summary>
        private static void InitializeWordCloud(ViewEntity entity)
        {
            // A new two-entry list is assigned on each call, so two base views do not share one
            // list instance.
            entity.WordCloudColors = new List<string>() { "#BACADC", "#117664" };
            entity.WordCloudStepColor = "100";
            entity.WordCloudFontSizeMin = "10";
            entity.WordCloudFontSizeMax = "20";
            entity.WordCloudStepSize = "10";
            entity.WordCloudShape = "triangle-forward";
            entity.WordCloudFontWeight = "500";
            entity.WordCloudisShowlegend = false;
            entity.WordCloudFontFamily = "Comic Sans MS";
            entity.WordCloudOrientationMin = "0";
            entity.WordCloudOrientationMax = "90";
            entity.WordCloudZoom = "0";
            entity.WordCloudBackgroudColors = "#ffffff";
            entity.WordCloudContainerLegendColor = "#253342";
            entity.WordCloudTextLegendColor = "#253342";
        }

        /// <summary>
        /// Delegates straight to Process and throws NullReferenceException while Process is null.
        /// The methods below treat a null result as a key that does not resolve.
        /// </summary>
        public IProcessField GetField(string field)
        {
            return Process.GetField(field);
        }

        /// <summary>
        /// Joins the resolved expressions with commas, in the order GetGroupByProcessFieldList
        /// returns them, and an empty list gives the empty string. For example, fields whose texts
        /// are a and b give "a,b".
        /// </summary>
        public string GetGroupBy(DataSourceType dataSourceType, FieldDelimiter delimiter)
        {
            return string.Join(",", GetGroupByList(dataSourceType, delimiter));
        }

        /// <summary>
        /// Each field's TableAliasDotFieldNameOrCalculation text is passed through
        /// ProcessEntity.ReplaceReservedWords with the given data source type and delimiter before
        /// it is returned.
        /// </summary>
        public List<string> GetGroupByList(DataSourceType dataSourceType, FieldDelimiter delimiter)
        {
            return GetGroupByProcessFieldList().Select(x => ProcessEntity.ReplaceReservedWords(x.TableAliasDotFieldNameOrCalculation, dataSourceType, delimiter)).ToList();
        }

        /// <summary>
        /// Picks the group-by fields from the navigation state in priority order: OnDemand, then
        /// OnExpand, then the first group. Fields that do not resolve are dropped without error, so
        /// the list can be empty. With groups Region, Country and City, an OnDemand.GroupField of
        /// "Country" gives [Country]; with OnDemand null and OnExpand.GroupFields [Region, Country]
        /// it gives [Region, Country]; with both null it gives [Region].
        /// </summary>
        public List<IProcessField> GetGroupByProcessFieldList()
        {
            var tmpGroupByList = new List<IProcessField>();

            if (OnDemand != null)
            {
                // In this branch a null Groups list throws NullReferenceException, because only
                // the third branch checks Groups for null.
                foreach (var tmpGroupField in Groups)
                {
                    // Empty group keys are excluded, so an OnDemand with an empty GroupField (the
                    // last level) matches nothing and gives an empty list. A key shared by several
                    // groups adds its field once for each matching group.
                    if (!string.IsNullOrEmpty(tmpGroupField.FieldKey) && OnDemand.GroupField == tmpGroupField.FieldKey)
                    {
                        var tempField = GetField(tmpGroupField.FieldKey);

                        // Test to prevent Bug - RH1909
                        if (tempField != null)
                        {
                            tmpGroupByList.Add(tempField);
                        }
                    }
                }
            }
            else if (OnExpand != null)
            {
                // Each entry of OnExpand.GroupFields is resolved and kept in order, so every
                // expanded level adds one group-by field. SelectedGroupField is not consulted
                // here.
                foreach (var groupField in OnExpand.GroupFields)
                {
                    var tempField = GetField(groupField);
                    if (tempField != null)
                    {
                        tmpGroupByList.Add(tempField);
                    }
                }
            }
            else if (Groups != null && Groups.Count > 0)
            {
                // With neither OnDemand nor OnExpand set, only the top group is used.
                var tempField = GetField(Groups[0].FieldKey);
                if (tempField != null)
                {
                    tmpGroupByList.Add(tempField);
                }
            }

            return tmpGroupByList;
        }


        /// <summary>
        /// tmpReturn starts empty and is filled only when the current group is sorted and its
        /// field resolves; otherwise this method returns the empty string.
        /// </summary>
        public string GetOrderBy(DataSourceType dataSourceType)
        {
            string tmpReturn = string.Empty;

            var tempViewGroup = this.GetCurrentGroup();
            // GetCurrentGroup returns null for several cases (no groups, every level filtered, an
            // exception), and each of them ends here with the empty string.
            if (tempViewGroup != null && tempViewGroup.SortOrder != BasicSortOrderEnum.NoSort)
            {
                switch (tempViewGroup.SortOrder)
                {
                    case BasicSortOrderEnum.Ascending:
                    case BasicSortOrderEnum.Descending:
                        IProcessField tmpField = GetField(tempViewGroup.FieldKey);
                        if (tmpField != null)
                        {
                            tmpReturn = tmpField.TableAliasDotFieldNameOrCalculation;
                            // The field text is used as is, followed by a space and the ascending
                            // or descending keyword from Shared.Objects.Settings. For example,
                            // field text t sorted ascending gives "t " followed by the value of
                            // Settings.Ascending.
                            tmpReturn += " " + (tempViewGroup.SortOrder == BasicSortOrderEnum.Ascending ? Shared.Objects.Settings.Ascending : Shared.Objects.Settings.Descending);
                        }
                        break;
                }
            }

            return tmpReturn;
        }

        /// <summary>
        /// Finds the group the current request works on. It returns null when there are no groups,
        /// when OnDemand has filter data for every group level, or when any step throws. Otherwise
        /// OnDemand.GroupField picks a match, a set OnExpand then replaces that pick, and the first
        /// group is the fallback. With groups A, B and C, an OnExpand.SelectedGroupField of "B"
        /// with GroupFields [A, C] gives C, with GroupFields empty gives B, and with a key that
        /// matches no group gives A.
        /// </summary>
        public ViewGroupEntity GetCurrentGroup()
        {
            ViewGroupEntity returnGroup = null;

            // Any exception inside, for example from a null OnExpand.GroupFields, is caught below
            // and returns null, the same value that means no current group.
            try
            {
                if (Groups != null && Groups.Count > 0)
                {
                    if (OnDemand != null && OnDemand.FilterData != null)
                    {
                        // One filter entry per group means every level is already filtered and
                        // there is no next group. With three groups, three FilterData entries
                        // return null while two entries continue.
                        if (OnDemand.FilterData.Count == Groups.Count)
                        {
                            return null;
                        }
                    }

                    if (OnDemand != null && !string.IsNullOrEmpty(OnDemand.GroupField))
                    {
                        foreach (var tempGroup in Groups)
                        {
                            if (OnDemand.GroupField == tempGroup.FieldKey)
                            {
                                returnGroup = tempGroup;
                                break;
                            }
                        }
                    }

                    // When OnDemand and OnExpand are both set, this block runs after the OnDemand
                    // match and overwrites it, with null if the key matches no group; that null
                    // then falls through to Groups[0], not back to the OnDemand match.
                    if (OnExpand != null && !string.IsNullOrEmpty(OnExpand.SelectedGroupField))
                    {
                        // Test because webservice webpart must get SelectedGroupField instead of last index
                        string groupFieldKey = OnExpand.SelectedGroupField;

                        if (OnExpand.GroupFields.Count > 0)
                        {
                            // The last GroupFields entry replaces SelectedGroupField whenever
                            // GroupFields has entries.
                            groupFieldKey = OnExpand.GroupFields[OnExpand.GroupFields.Count - 1];
                        }

                        returnGroup = Groups.Where(t => t.FieldKey == groupFieldKey).FirstOrDefault();
                    }

                    if (returnGroup == null)
                    {
                        returnGroup = Groups[0];
                    }
                }

                return returnGroup;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Reports the active group's key, its position in Groups and the entity through the three
        /// ref arguments. They are written only when a value is found, so callers must initialise
        /// them, and an OnDemand with an empty GroupField changes none of them. With groups A, B
        /// and C and an OnDemand.GroupField of "C", the results are "C", 2 and C. With OnDemand
        /// null and OnExpand.GroupFields [A, B], the last entry gives "B" and index 1.
        /// </summary>
        public void GetGroupFieldIndex(ref string gFieldKey, ref int gIndex, ref ViewGroupEntity groupEntity)
        {
            // OnExpand counts here only when it has GroupFields entries; an OnExpand with none
            // falls to the first-group branch below.
            if (OnDemand != null || (OnExpand != null && OnExpand.GroupFields.Count > 0))
            {
                // gFieldKey is written before the search, so a key that is not in Groups still
                // changes gFieldKey while gIndex and groupEntity keep the caller's values. A null
                // Groups list throws in the loop below.
                gFieldKey = OnDemand != null ? OnDemand.GroupField : this.OnExpand.GroupFields[OnExpand.GroupFields.Count - 1];
                if (!string.IsNullOrEmpty(gFieldKey))
                {
                    var counter = 0;

                    foreach (var tmpGroup in Groups)
                    {
                        if (tmpGroup.FieldKey == gFieldKey)
                        {
                            groupEntity = tmpGroup;
                            gIndex = counter;
                            break;
                        }

                        ++counter;
                    }
                }
            }
            else if (Groups != null && Groups.Count > 0)
            {
                gFieldKey = Groups[0].FieldKey;
                groupEntity = Groups[0];
                gIndex = 0;
            }
        }

        /// <summary>
        /// Finds the subtotal for one field. An explicit column is used first, then the first
        /// column with the same FieldKey, then the field's own SubTotal. A null field throws
        /// ArgumentNullException before anything is read.
        /// </summary>
        public SubTotalTypes GetSubTotal(IProcessField processField, ViewColumnEntity column = null)
        {
            if (processField == null)
            {
                throw new ArgumentNullException(nameof(processField));
            }

            column = column == null ? this.Columns.FirstOrDefault(e => e.FieldKey == processField.FieldKey) : column;

            // column?.SubTotal yields null when no column was found, and ?? then falls back to
            // processField.SubTotal.
            return column?.SubTotal ?? processField.SubTotal;
        }

        /// <summary>
        /// A computed, read-only property that JsonIgnore keeps out of Newtonsoft.Json output; its
        /// text is rebuilt from Pivots and Process on every read.
        /// </summary>
        [JsonIgnore]
        public string SelectFromPivots
        {
            get
            {
                // Pivots that resolve to texts p1 and p3, with the middle pivot unresolved, give
                // "p1,p3", and null or empty Pivots give the empty string. Each entry uses
                // TableAliasDotFieldNameOrCalculationWithAlias, the variant with an alias, not the
                // text used for group-by and order-by.
                string tmpSelectFromPivot = string.Empty;

                if (this.Pivots != null)
                {
                    foreach (var tmpPivotEntity in Pivots)
                    {
                        // The comma is added only for fields that resolve, so fields that do not
                        // resolve are skipped without leaving extra commas.
                        var tmpField = GetField(tmpPivotEntity.FieldKey);
                        if (tmpField != null)
                        {
                            if (!string.IsNullOrEmpty(tmpSelectFromPivot))
                            {
                                tmpSelectFromPivot += ",";
                            }

                            tmpSelectFromPivot += tmpField.TableAliasDotFieldNameOrCalculationWithAlias;
                        }
                    }
                }

                return tmpSelectFromPivot;
            }
        }

        /// <summary>
        /// Returns the position in Columns of the first column whose field is a measure, or -1 when
        /// there is none. Unresolved columns still advance the counter, so the index lines up with
        /// Columns. With columns [Region, Sales] where Sales is a measure, the result is 1.
        /// </summary>
        public int GetFirstMeasureIndexInColumns()
        {
            var counter = 0;
            int returnIndex = -1;

            IProcessField tmpField;
            foreach (ViewColumnEntity tempColumn in Columns)
            {
                tmpField = Process.GetField(tempColumn.FieldKey);
                if (tmpField != null && ProcessEntity.IsMeasureField(tmpField.DataFieldTypeGroup))
                {
                    returnIndex = counter;
                    break;
                }
                counter++;
            }
            return returnIndex;
        }

        /// <summary>
        /// Works like GetFirstMeasureIndexInColumns but also requires a subtotal other than NONE.
        /// The subtotal comes from GetSubTotal with the column passed in, so the column's value is
        /// used before the field's. With [Region, Sales set to NONE, Cost with a subtotal] the
        /// result is 2, and the result is -1 when no measure qualifies.
        /// </summary>
        public int GetFirstMeasureWithSubTotalIndexInColumns()
        {
            var counter = 0;
            int returnIndex = -1;

            IProcessField tmpField;
            foreach (ViewColumnEntity tempColumn in Columns)
            {
                tmpField = Process.GetField(tempColumn.FieldKey);
                if (tmpField != null)
                {
                    var tmpSubTotal = this.GetSubTotal(tmpField, tempColumn);
                    
                    if (ProcessEntity.IsMeasureField(tmpField.DataFieldTypeGroup) && tmpSubTotal != SubTotalTypes.NONE)
                    {
                        returnIndex = counter;
                        break;
                    }
                }
                counter++;
            }
            return returnIndex;
        }

        /// <summary>
        /// Returns the field's zero-based position among measure columns only and, through count,
        /// how many non-measure columns came before it, so counter + count is its position in
        /// Columns. With [Region, Sales, Cost, Date], where Sales and Cost are measures, fieldkey
        /// Cost returns 1 with count 1, and 1 + 1 = 2 is Cost's index. If fieldkey matches no
        /// measure, the result is the last measure's position (or -1 with no measures) and count
        /// covers every non-measure column.
        /// </summary>
        public int GetMeasureIndex(string fieldkey, out int count)
        {
            count = 0;
            // Starting at -1 and incrementing before the comparison makes the first measure
            // position 0.
            var counter = -1;

            IProcessField tmpField = null;
            foreach (ViewColumnEntity tempColumn in Columns)
            {
                tmpField = Process.GetField(tempColumn.FieldKey);
                // A column whose field does not resolve is counted as a non-measure column.
                if (tmpField == null || !ProcessEntity.IsMeasureField(tmpField.DataFieldTypeGroup))
                {
                    count = count + 1;
                    continue;
                }

                counter++;
                if (tmpField != null && tmpField.FieldKey == fieldkey)
                {
                    break;
                }
            }

            return counter;
        }

        /// <summary>
        /// Counts resolved non-measure columns only; unlike GetMeasureIndex, a column whose field
        /// does not resolve is not counted. With [Region, Sales, Unknown], where Sales is a measure
        /// and Unknown does not resolve, the result is 1, whereas GetMeasureIndex would count two
        /// non-measure columns.
        /// </summary>
        public int GetNonMeasureCount()
        {
            IProcessField tmpField;

            int returnCount = 0;
            foreach (ViewColumnEntity c in Columns)
            {
                tmpField = Process.GetField(c.FieldKey);
                if (tmpField != null && ProcessEntity.IsMeasureField(tmpField.DataFieldTypeGroup) == false)
                {
                    returnCount++;
                }
            }
            return returnCount;
        }

        /// <summary>
        /// Counts columns whose field group is UserCalculatedPivot or UserCalculatedField.
        /// Unresolved columns and other field groups are skipped, so a view without user-calculated
        /// columns returns 0.
        /// </summary>
        public int GetClientMeasureCount()
        {
            IProcessField tmpField;

            int returnCount = 0;
            foreach (ViewColumnEntity c in Columns)
            {
                tmpField = Process.GetField(c.FieldKey);
                if (tmpField != null)
                {
                    if (tmpField.DataFieldTypeGroup == DataFieldTypeGroup.UserCalculatedPivot || tmpField.DataFieldTypeGroup == DataFieldTypeGroup.UserCalculatedField)
                    {
                        returnCount++;
                    }
                }
            }
            return returnCount;
        }

    }
}
