namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The font of a dynamic label part.
    /// </summary>
    public class DynamicLabelFontProperty
    {
        public string Color { get; set; }
        public string FontFamily { get; set; }
        public string FontSize { get; set; }
        public bool IsBold { get; set; }
        public bool IsItalic { get; set; }
        public bool IsShow { get; set; }
        public bool NumberAbbreviation { get; set; }
    }
}
