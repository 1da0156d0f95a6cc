/*
 * Describes how a measure is shown on a dynamic label: font settings for its title and value, a
 * layout orientation, and conditional color rules keyed by string. The constructor creates each
 * nested object and then fills in defaults, so a new instance already carries a full default
 * style.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class DynamicLabelMeasureProperty
    {
        public DynamicLabelFontProperty Title { get; set; }
        public DynamicLabelFontProperty Value { get; set; }
        public DynamicLabelOrientation General { get; set; }
        public Dictionary<string, DynamicLabelConditionalColor> ConditionalColor { get; set; }

        /// <summary>
        /// Init must run after the four objects are created, because it writes into Title, Value
        /// and General.
        /// </summary>
        public DynamicLabelMeasureProperty()
        {
            Title = new();
            Value = new();
            General = new();
            ConditionalColor = new();
            Init();
        }

        /// <summary>
        /// Defaults are white Tahoma text, a small title that is shown, and an extra-large value
        /// without abbreviation, laid out in a centered column. ConditionalColor stays empty.
        /// </summary>
        protected void Init()
        {
            Title.Color = "#ffffff";
            Title.FontFamily = "Tahoma";
            Title.FontSize = "small";
            Title.IsBold = false;
            Title.IsItalic = false;
            Title.IsShow = true;

            Value.Color = "#ffffff";
            Value.FontFamily = "Tahoma";
            Value.FontSize = "xx-large";
            Value.IsBold = false;
            Value.IsItalic = false;
            Value.NumberAbbreviation = false;

            General.FlexDirection = "column";
            General.JustifyContent = "center";
        }
    }
}
