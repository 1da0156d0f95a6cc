/*
 * One conditional color rule for a dynamic label: color, glyph, condition, the value it is based
 * on and two items, all stored as strings.
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelConditionalColor
    {
        public string Color { get; set; }
        public string Glyph { get; set; }
        public string Condition { get; set; }
        public string BaseOn { get; set; }
        public string Item1 { get; set; }
        public string Item2 { get; set; }
    }
}
