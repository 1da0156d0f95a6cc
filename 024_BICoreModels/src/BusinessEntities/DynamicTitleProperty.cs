/*
 * Font settings for a dynamic label title, extended with a background flag, a background color and
 * the title text.
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicTitleProperty : DynamicLabelFontProperty
    {
        public bool HasBackground { get; set; }
        public string ColorBackground { get; set; }
        public string TitleText { get; set; }
    }
}
