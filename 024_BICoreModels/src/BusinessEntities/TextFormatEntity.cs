/*
 * Text and cell styling: an enabled flag, fill, border and text colors, border style and width,
 * per-side border switches, font emphasis flags and alignment.
 */
namespace BICoreModels.BusinessEntities
{
    public class TextFormatEntity
    {
        /// <summary>
        /// IsEnabled starts false like every other flag, and the color references start null.
        /// </summary>
        public bool IsEnabled { get; set; }

        public RGBColor FillColor { get; set; }
        public RGBColor BorderColor { get; set; }
        public RGBColor Color { get; set; }

        public BorderStyle BorderStyle { get; set; }

        public int BorderWidth { get; set; }

        /// <summary>
        /// The four side flags and ShowAllBorders are stored independently. Nothing here keeps them
        /// consistent.
        /// </summary>
        public bool ShowTopBorder { get; set; }
        public bool ShowLeftBorder { get; set; }
        public bool ShowRightBorder { get; set; }
        public bool ShowBottomBorder { get; set; }
        public bool ShowAllBorders { get; set; }

        public bool IsBold { get; set; }
        public bool IsItalic { get; set; }
        public bool IsUnderlined { get; set; }
        public bool IsStrikethrough { get; set; }

        public TextAlignment Alignment { get; set; }
    }
}
