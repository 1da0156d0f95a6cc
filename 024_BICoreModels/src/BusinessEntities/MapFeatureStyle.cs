/*
 * Visibility and color for one kind of map feature, selected by FeatureType.
 */
namespace BICoreModels.BusinessEntities
{
    public class MapFeatureStyle
    {
        public FeatureType FeatureType { get; set; }
        public bool IsVisible { get; set; }
        public string Color { get; set; }
    }
}
