/*
 * Sets whether a gauge is laid out vertically or horizontally.
 */
namespace BICoreModels
{
    public enum CaltetixGaugeOrientation
    {
        Vertical,
        Horizontal
    }
}
