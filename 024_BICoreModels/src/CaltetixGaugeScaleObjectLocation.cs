/*
 * Places a gauge scale object inside, outside, centered on, or over the scale.
 */
namespace BICoreModels
{
    public enum CaltetixGaugeScaleObjectLocation
    {
        CenterInside,
        CenterOutside,
        Inside,
        Outside,
        OverCenter,
        OverInside,
        OverOutside
    }
}
