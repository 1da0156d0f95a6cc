/*
 * Vertical alignment, with Center as the default value.
 */
namespace BICoreModels
{
    public enum VerticalAlign
    {
        Center,
        Top,
        Bottom
    }
}
