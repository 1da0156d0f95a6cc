/*
 * Font style: normal or italic, with Normal as the default.
 */
namespace BICoreModels
{
    public enum TextFontStyle
    {
        Normal,
        Italic
    }
}
