/*
 * Holds a view's map settings as plain properties with no behavior. Field choices are strings,
 * colors are strings, sizes and levels are ints, and the map center is two doubles.
 */
namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The map settings of a view.
    /// </summary>
    public class ViewMapSettingsEntity
    {
        public string CaptionField { get; set; }
        public string DetailInfo1Field { get; set; }
        public string DetailInfo2Field { get; set; }
        public string DetailInfo3Field { get; set; }
        public string DetailInfo4Field { get; set; }
        public string DetailInfo5Field { get; set; }
        public string LongitudeField { get; set; }
        public string LatitudeField { get; set; }
        public string PinSizeField { get; set; }
        public string PinColorField { get; set; }
        public string MarkerIconName { get; set; }
        /// <summary>
        /// No range is enforced here for this count, PickedSize or ZoomLevel. A new instance holds
        /// the int default of zero in each.
        /// </summary>
        public int DisplayLevelsCount { get; set; }
        public string MinLevelColor { get; set; }
        public string MaxLevelColor { get; set; }
        public MarkerIconType MarkerIconType { get; set; }
        public bool IsVisibleDrillControls { get; set; }
        public bool IsEnabledClusters { get; set; }
        public bool IsColorPickerEnabled { get; set; }
        public bool IsSizeEdited { get; set; }
        public bool IsTitleInEditMode { get; set; }
        public string PickedColorString { get; set; }
        public string EditedTitle { get; set; }
        public int PickedSize { get; set; }
        public MapMode MapMode { get; set; }
        public bool ShowLabel { get; set; }
        public int ZoomLevel { get; set; }
        /// <summary>
        /// Longitude and latitude are separate doubles, and both are zero on a new instance.
        /// Nothing here tells a chosen center of 0,0 apart from one never set.
        /// </summary>
        public double CenterLongitude { get; set; }
        public double CenterLatitude { get; set; }
        public string GroupByFieldKey { get; set; }
    }
}
