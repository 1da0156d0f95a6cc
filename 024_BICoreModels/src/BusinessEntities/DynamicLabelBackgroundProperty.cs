/*
 * Background settings for a dynamic label: a color, an on/off flag and a margin, all but the flag
 * as text.
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelBackgroundProperty
    {
        public string BackgroundColor { get; set; }
        public bool IsBackground { get; set; }
        public string Margin { get; set; }
    }
}
