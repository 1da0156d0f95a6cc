/*
 * How map points are drawn: as icons or as a heat map.
 */
namespace BICoreModels
{
    public enum MapMarkerType
    {
        Icon,
        HeatMap
    }
}
