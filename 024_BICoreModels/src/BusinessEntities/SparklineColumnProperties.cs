/*
 * Colors, sizes and chart options for a sparkline drawn in a view column. Colors are hex strings.
 * The initializers set them first, and the constructor then overrides some of them.
 */
namespace BICoreModels.BusinessEntities
{
    public class SparklineColumnProperties
    {
        public string GroupColor { get; set; } = "#000000";

        public string ValueColor { get; set; } = "#000000";

        public string ChartColor { get; set; } = "#000000";

        public string MarkerColor { get; set; } = "#000000";

        public string NegativeColor { get; set; } = "#000000";

        public string BackgroundColor { get; set; } = "#ffffff";

        /// <summary>
        /// The base call targets object, so only the assignments below matter. ChartWidth is set
        /// twice, first to 2 and then to 3, so a new instance ends at 3.
        /// </summary>
        public SparklineColumnProperties() : base()
        {
            ChartType = ComplexSparklineType.line;
            ChartWidth = 2;
            MarkerSize = 2;
            IsMarkerVisible = false;
            GroupColor = "#000000";
            ValueColor = "#000000";
            // ChartColor ends as #6bb5d8 instead of its #000000 initializer. NegativeColor and
            // BackgroundColor keep their initializers, and DashType, ChartStyle and MarkerType
            // keep their enum defaults.
            ChartColor = "#6bb5d8";
            MarkerColor = "#000000";
            ChartWidth = 3;
        }

        public double ChartWidth { get; set; }

        public double MarkerSize { get; set; }
        public bool IsMarkerVisible { get; set; }

        public ComplexSparklineType ChartType { get; set; }
        public ComplexSparklineDashType DashType { get; set; }
        public ComplexSparklineStyle ChartStyle { get; set; }
        public ComplexSparklineMarkerType MarkerType { get; set; }
    }
}
