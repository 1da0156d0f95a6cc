/*
 * Holds border and margin settings for a tile. No property is initialized, so a new style is
 * disabled, with a null color and zero sizes.
 */
namespace ORMModels.DomainModels
{
    public class DashboardTileStyle
    {

        public bool IsEnabled { get; set; }
        public string BorderColor { get; set; }
        public int BorderWidth { get; set; }
        public int BorderRadius { get; set; }
        public int MarginLeft { get; set; }
        public int MarginRight { get; set; }
        public int MarginTop { get; set; }
        public int MarginBottom { get; set; }
    }
}
