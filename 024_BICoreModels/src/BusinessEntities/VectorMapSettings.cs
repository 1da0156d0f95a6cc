/*
 * Settings for a vector map chart. They cover which map to draw, the fields that give country,
 * state and series values, and the colors for the background, region labels and series scale. They
 * also cover legend and label visibility and up to five extra detail fields per region.
 */
namespace BICoreModels.BusinessEntities
{
    public class VectorMapSettings
    {
        public string MapCode { get; set; }
        public string CountryField { get; set; }
        public string CountryStateField { get; set; }
        public string SeriesField { get; set; }
        public string MapBackgroundColor { get; set; }
        public string RegionLabelColor { get; set; }
        public string RegionLabelContourColor { get; set; }
        public string SeriesRegionLowScaleColor { get; set; }
        public string SeriesRegionHighScaleColor { get; set; }
        public bool IsRegionLabelsVisible { get; set; }
        public bool IsShowLegend { get; set; }
        /// <summary>
        /// Five fixed detail slots. Each holds a field name or stays null.
        /// </summary>
        public string RegionDetailField1 { get; set; }
        public string RegionDetailField2 { get; set; }
        public string RegionDetailField3 { get; set; }
        public string RegionDetailField4 { get; set; }
        public string RegionDetailField5 { get; set; }
        /// <summary>
        /// Each UseOverriden flag matches by name a color property above, and all start false.
        /// </summary>
        public bool UseOverridenMapBackgroundColor { get; set; }
        public bool UseOverridenRegionLabelColor { get; set; }
        public bool UseOverridenSeriesRegionLowScaleColor { get; set; }
        public bool UseOverridenSeriesRegionHighScaleColor { get; set; }
    }
}
