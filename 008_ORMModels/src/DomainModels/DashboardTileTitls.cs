/*
 * Groups the title-area settings of a dashboard tile: title and subtitle text properties, a
 * separator line and the title area's margins and scaling flag.
 */
using System.Collections.Generic;
using Newtonsoft.Json;

namespace ORMModels.DomainModels
{
    public class DashboardTileTitles
    {
        public TextProperties Title { get; set; }
        public TextProperties Subtitle { get; set; }
        public SeparatorProperties Separator { get; set; }
        /// <summary>
        /// Only TitleArea is created up front; Title, Subtitle and Separator start as null and need
        /// a null check before use.
        /// </summary>
        public TitleAreaProperties TitleArea { get; set; } = new TitleAreaProperties();
    }
    public class TextProperties
    {
        public bool IsEnabled { get; set; }
        public string Text { get; set; }
        public string FontFamily { get; set; }
        public int FontSize { get; set; }
        public bool Italic { get; set; }
        public bool Bold { get; set; }
        public bool Underlined { get; set; }
        public string Color { get; set; }
        public string BackgroundColor { get; set; }
        public string HorizontalAlign { get; set; }
        public string VarticalAlign { get; set; }
        public bool Wrap { get; set; }
        public int MarginTop { get; set; }
        public int MarginBottom { get; set; }
        /// <summary>
        /// Starts as null, unlike the multilingual lists on the tile classes, which start empty.
        /// </summary>
        public List<BICoreModels.BusinessEntities.MultilangResourceEntity> TextMultilang { get; set; }
    }
    public class SeparatorProperties
    {
        public bool IsEnabled { get; set; }
        public int Size { get; set; }
        public string Color { get; set; }
    }
    
    public class TitleAreaProperties
    {
        /// <summary>
        /// A new title area has a margin of 5 on each side instead of 0.
        /// </summary>
        public int MarginLeft { get; set; } = 5;
        public int MarginRight { get; set; } = 5;
        public bool Scale { get; set; }
    }
}
