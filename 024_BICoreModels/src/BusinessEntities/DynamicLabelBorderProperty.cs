/*
 * Border settings for a dynamic label. Color, style, width and curve are strings. IsBorder and the
 * four side flags are booleans, so each side can be switched on its own.
 */
namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelBorderProperty
    {
        public string BorderColor { get; set; }
        public string BorderStyle { get; set; }
        public string BorderWidth { get; set; }
        public string BorderCurve { get; set; }
        public bool IsBorder { get; set; }
        public bool BorderTopStyle { get; set; }
        public bool BorderBottomStyle { get; set; }
        public bool BorderLeftStyle { get; set; }
        public bool BorderRightStyle { get; set; }
    }
}
