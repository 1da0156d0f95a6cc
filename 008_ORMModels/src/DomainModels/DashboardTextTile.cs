/*
 * Holds the text and formatting of one text tile on a dashboard: font family, size, style, weight,
 * color, underline, alignment, background and multilingual versions of the title. DashboardId and
 * TileId tie it to its dashboard and tile without Insight.Database attributes. ID passes straight
 * to the base Id with no null check.
 */
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.DomainModel;
using BICoreModels.BusinessEntities;

namespace ORMModels.DomainModels
{
    public class DashboardTextTile : Entity<string>, IAggregateRoot
    {

        /// <summary>
        /// Verdana is the only formatting default. FontSize starts at 0, FontColor and
        /// BackgroundColor at null and the enums at their zero values, so a new text tile carries
        /// those values until they are set.
        /// </summary>
        private string fontFamily = "Verdana";
        private bool _textUnderline;
        private string dashboardId;
        private string tileId;
        private string text;
        private int fontSize;
        private TextFontStyle fontStyle;
        private TextFontWeight fontWeight;
        private string fontColor;
        private HorizontalAlign horizontalAlign;
        private VerticalAlign verticalAlign;
        private string backgroundColor;
        /// <summary>
        /// Starts as an empty list, so entries can be added without a null check; Text itself
        /// starts as null.
        /// </summary>
        private List<MultilangResourceEntity> dashboardTitleMultilang = new List<MultilangResourceEntity>();
        public DashboardTextTile()
            : base()
        {
        }


        public new string ID
        {
            get { return Id; }
            set { Id = value; }
        }
        public string DashboardId
        {
            get { return dashboardId; }
            set { dashboardId = value; }
        }
        public string TileId
        {
            get { return tileId; }
            set { tileId = value; }
        }
        public string Text
        {
            get { return text; }
            set { text = value; }
        }
        public int FontSize
        {
            get { return fontSize; }
            set { fontSize = value; }
        }
        public TextFontStyle FontStyle
        {
            get { return fontStyle; }
            set { fontStyle = value; }
        }
        public TextFontWeight FontWeight
        {
            get { return fontWeight; }
            set { fontWeight = value; }
        }
        public string FontFamily
        {
            get { return fontFamily; }
            set { fontFamily = value; }
        }
        public string FontColor
        {
            get { return fontColor; }
            set { fontColor = value; }
        }
        public HorizontalAlign HorizontalAlign
        {
            get { return horizontalAlign; }
            set { horizontalAlign = value; }
        }
        public VerticalAlign VerticalAlign
        {
            get { return verticalAlign; }
            set { verticalAlign = value; }
        }
        public string BackgroundColor
        {
            get { return backgroundColor; }
            set { backgroundColor = value; }
        }
        public bool TextUnderline
        {
            get { return _textUnderline; }
            set { _textUnderline = value; }
        }
        public List<MultilangResourceEntity> DashboardTitleMultilang {
            get { return dashboardTitleMultilang; }
            set { dashboardTitleMultilang = value; } 
        }

    }
}
