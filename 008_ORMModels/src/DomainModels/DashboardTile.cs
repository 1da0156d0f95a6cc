/*
 * Describes one tile placed on a dashboard: its process, grid position and size, tile type, size
 * class, title and style settings, theme name, click-filtering and single-selection flags, and the
 * tiles it filters. In the Insight.Database mapping it sits in the middle: DashboardID is its
 * ParentRecordId toward Dashboard, ID is its RecordId, and FiltrableTiles is a ChildRecords set
 * whose items carry DashboardID and TileID as their parent key. TileTitles and TileStyles start as
 * new objects, so their properties can be read without null checks.
 */
using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.DomainModel;
using BICoreModels.BusinessEntities;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class DashboardTile : Entity<string>, IAggregateRoot
    {
        private bool _isFilteringEnabledOnClick;
        private string processID = string.Empty;
        private string dashboardID = string.Empty;
        private int positionX;
        private int positionY;
        private int width;
        private int height;
        private DashboardTileType type;
        private bool isSingleSelection;
        private string theme = string.Empty;
        /// <summary>
        /// Uses the default comparer, so entries are distinct only by reference;
        /// DashboardFiltrableTileComparer is not applied to this set.
        /// </summary>
        private HashSet<DashboardFiltrableTile> filtrableTiles = new HashSet<DashboardFiltrableTile>();
        private DashboardTileTitles _tileTitles = new DashboardTileTitles();
        /// <summary>
        /// New tiles are Tile_24x24 until TileSize is set.
        /// </summary>
        private DashboardTileSize _tileSize = DashboardTileSize.Tile_24x24;
        private DashboardTileStyle _tileStyles = new DashboardTileStyle();

        public DashboardTile()
            : base()
        {
        }


        /// <summary>
        /// Assigns through the property setters, so iD goes through Asserter.AssertArgumentNotNull.
        /// filtrableTiles and theme are stored as given, so null arguments replace the default
        /// empty set and empty string.
        /// </summary>
        public DashboardTile(string iD, string processID, string dashboardID, int positionX,
            int positionY, int width, int height, DashboardTileType type,
            bool isFilteringEnabledOnClick, bool isSingleSelection,
            string theme, HashSet<DashboardFiltrableTile> filtrableTiles)
            : base()
        {
            ID = iD;
            ProcessID = processID;
            DashboardID = dashboardID;
            PositionX = positionX;
            PositionY = positionY;
            Width = width;
            Height = height;
            Type = type;
            IsFilteringEnabledOnClick = isFilteringEnabledOnClick;
            IsSingleSelection = isSingleSelection;
            Theme = theme;
            FiltrableTiles = filtrableTiles;
        }

        /// <summary>
        /// Record id that Insight.Database uses when it attaches FiltrableTiles children to this
        /// tile.
        /// </summary>
        [RecordId]
        public new string ID
        {
            get { return Id; }
            set
            {
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                Id = value;
            }
        }
        public string ProcessID
        {
            get { return processID; }
            set { processID = value; }
        }
        [ParentRecordId]
        public string DashboardID
        {
            get { return dashboardID; }
            set { dashboardID = value; }
        }
        /// <summary>
        /// Position and size are plain ints with no range or overlap checks, and they start at 0.
        /// </summary>
        public int PositionX
        {
            get { return positionX; }
            set { positionX = value; }
        }
        public int PositionY
        {
            get { return positionY; }
            set { positionY = value; }
        }
        public int Width
        {
            get { return width; }
            set { width = value; }
        }
        public int Height
        {
            get { return height; }
            set { height = value; }
        }
        public DashboardTileType Type
        {
            get { return type; }
            set { type = value; }
        }

        public DashboardTileTitles TileTitles
        {
            get { return _tileTitles; }
            set { _tileTitles = value; }
        }

        public DashboardTileSize TileSize
        {
            get { return _tileSize; }
            set { _tileSize = value; }
        }
        public DashboardTileStyle TileStyles
        {
            get { return _tileStyles; }
            set { _tileStyles = value; }
        }

        public bool IsFilteringEnabledOnClick
        {
            get { return _isFilteringEnabledOnClick; }
            set { _isFilteringEnabledOnClick = value; }
        }
        public bool IsSingleSelection
        {
            get { return isSingleSelection; }
            set { isSingleSelection = value; }
        }
        /// <summary>
        /// A free-form theme name, unlike Dashboard's KendoTheme enum; it starts empty.
        /// </summary>
        public string Theme
        {
            get { return theme; }
            set { theme = value; }
        }
        [ChildRecords]
        public HashSet<DashboardFiltrableTile> FiltrableTiles
        {
            get { return filtrableTiles; }
            set { filtrableTiles = value; }
        }
    }
}
