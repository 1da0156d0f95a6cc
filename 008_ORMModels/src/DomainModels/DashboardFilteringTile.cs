/*
 * Describes one filter control on a dashboard: its description and multilingual descriptions, the
 * parameter and prompt it binds to, filter type and operator, display format, order, single or
 * multiple selection, the selected values and the tiles it filters. Both DashboardID and ID carry
 * Insight.Database's ParentRecordId attribute, and none of its own collections carries
 * ChildRecords. Apart from the constructor, every member only gets or sets a field.
 */
using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.DomainModel;
using BICoreModels.BusinessEntities;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class DashboardFilteringTile : Entity<string>, IAggregateRoot 
    {
        /// <summary>
        /// description starts empty, while parameterName, promptId and promptNickName start as
        /// null; _order and multiSelectEnabled are set explicitly to their zero values.
        /// </summary>
        private string description = string.Empty;
        private int _order = 0;
        private string parameterName;
        private string promptId;
        private string promptNickName;
        private int displayFormat;
        private FilteringType type;
        private CaltetixFilterOperator @operator;
        /// <summary>
        /// A default HashSet of DashboardFilteringValue, which compares by reference, so values
        /// with equal strings are not merged.
        /// </summary>
        private HashSet<DashboardFilteringValue> selectedValues = new HashSet<DashboardFilteringValue>();
        private FilteringTileType tileType;
        /// <summary>
        /// Uses the default comparer, not DashboardFiltrableTileComparer, so two entries with the
        /// same TileID and FiltrableTileID are both kept.
        /// </summary>
        private HashSet<DashboardFiltrableTile> filtrableTiles = new HashSet<DashboardFiltrableTile>();
        private List<MultilangResourceEntity> descriptionMultilang = new List<MultilangResourceEntity>();
        private bool multiSelectEnabled = false;
        public DashboardFilteringTile()
            : base()
        {
        }

        [ParentRecordId]
        public string DashboardID { get; set; }
        [ParentRecordId]
        public new string ID
        {
            get { return Id; }
            set { Id = value; }
        }

        public string Description
        {
            get { return description; }
            set { description = value; }
        }
        public string ParameterName
        {
            get { return parameterName; }
            set { parameterName = value; }
        }

        public string PromptId
        {
            get { return promptId; }
            set { promptId = value; }
        }

        public string PromptNickName
        {
            get { return promptNickName; }
            set { promptNickName = value; }
        }
        public int DisplayFormat
        {
            get { return displayFormat; }
            set { displayFormat = value; }
        }
        public HashSet<DashboardFilteringValue> SelectedValues
        {
            get { return selectedValues; }
            set { selectedValues = value; }
        }
        public FilteringType Type
        {
            get { return type; }
            set { type = value; }
        }
        public CaltetixFilterOperator Operator
        {
            get { return @operator; }
            set { @operator = value; }
        }

        public HashSet<DashboardFiltrableTile> FiltrableTiles
        {
            get { return filtrableTiles; }
            set { filtrableTiles = value; }
        }

        /// <summary>
        /// No range check and a default of 0, so filtering tiles that are never given an order all
        /// share 0.
        /// </summary>
        public int Order
        {
            get { return _order; }
            set { _order = value; }
        }

        public FilteringTileType TileType
        {
            get { return tileType; }
            set { tileType = value; }
        }

        public List<MultilangResourceEntity> DescriptionMultilang {
            get { return descriptionMultilang; }
            set { descriptionMultilang = value; } 
        }

        public bool MultiSelectEnabled
        {
            get { return multiSelectEnabled; }
            set { multiSelectEnabled = value; }
        }

    }
}
