/*
 * Font weight: normal or bold, with Normal as the default.
 */
namespace BICoreModels
{
    public enum TextFontWeight
    {
        Normal,
        Bold
    }
}
