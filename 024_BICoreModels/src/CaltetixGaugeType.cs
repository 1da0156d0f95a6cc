/*
 * Lists gauge shapes: a full circle, four semicircles and four quadrants named by compass
 * direction, and vertical or horizontal linear gauges.
 */
namespace BICoreModels
{
    public enum CaltetixGaugeType
    {
        Circle,
        SemiCircleNorth,
        SemiCircleSouth,
        SemiCircleEast,
        SemiCircleWest,
        QuadrantNorthEast,
        QuadrantNorthWest,
        QuadrantSouthEast,
        QuadrantSouthWest,
        VerticalLinear,
        HorizontalLinear
    }
}
