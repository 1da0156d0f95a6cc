/*
 * Horizontal text alignment in lowercase names, with none as the default.
 */
namespace BICoreModels
{
    public enum TextAlignment
    {
        none,
        left,
        center,
        right,
        justified
    }
}
