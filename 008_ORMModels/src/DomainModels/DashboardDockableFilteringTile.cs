/*
 * Holds one dockable filter panel on a dashboard: its title and multilingual titles, the parameter
 * and sort settings it works on, colors and sizes for the title and items, the selected values,
 * and an optional filter and prompt. DashboardId and TileId are plain properties with no
 * Insight.Database attributes, so the code that loads the panel links it to its parent.
 */
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class DashboardDockableFilteringTile : Entity<string>, IAggregateRoot 
    {
        /// <summary>
        /// Starts as an empty list, so multilingual titles can be added without a null check; Title
        /// itself starts as null.
        /// </summary>
        private List<MultilangResourceEntity> titleMultilang = new List<MultilangResourceEntity>();
        public DashboardDockableFilteringTile()
            : base()
        {
        }


        /// <summary>
        /// Passes straight to the base Id with no null check, unlike Dashboard.ID.
        /// </summary>
        public new string ID
        {
            get { return Id; }
            set { Id = value; }
        }

        public string DashboardId { get; set; }
        public string TileId { get; set; }
        public string Title { get; set; }

        public List<MultilangResourceEntity> TitleMultilang {
            get { return titleMultilang; }
            set { titleMultilang = value; } 
        }

        public string Parameter { get; set; }
        public int DisplayValue { get; set; }
        public SortOrder SortOrder { get; set; }
        public string FieldToSortOn { get; set; }
        public CaltetixGaugeOrientation Orientation { get; set; }
        public string PanelBackground { get; set; }
        public LegendPosition TitlePosition { get; set; }
        public bool IsTitleVisible { get; set; }
        public string TitleColor { get; set; }
        public int TitleFontSize { get; set; }
        public bool IsAutoWidth { get; set; }

        public int ItemsWidth { get; set; }
        public string ItemsColor { get; set; }
        public string ItemsBackground { get; set; }
        public int ItemsFontSize { get; set; }
        public string SelectionBackground { get; set; }
        public string SelectionColor { get; set; }
        /// <summary>
        /// A default HashSet of a class that does not override Equals, so two values with the same
        /// strings are both kept.
        /// </summary>
        private HashSet<DashboardFilteringValue> selectedValues = new HashSet<DashboardFilteringValue>();
        public HashSet<DashboardFilteringValue> SelectedValues
        {
            get { return selectedValues; }
            set { selectedValues = value; }
        }
        public FiltersEntity Filter { get; set; }

        /// <summary>
        /// PromptId and PromptNickName start as empty strings, not null, while Filter starts as
        /// null.
        /// </summary>
        private string promptId = string.Empty;
        public string PromptId
        {
             get { return promptId; }
             set { promptId = value; }
        }
        private string promptNickName = string.Empty;
        public string PromptNickName
        {
             get { return promptNickName; }
             set { promptNickName = value; }
        }
    }
}
