/*
 * Tree map layout: squarified, vertical or horizontal, squarified by default.
 */
namespace BICoreModels
{
    public enum TreeMapLayout
    {
        squarified,
        vertical,
        horizontal
    }
}
