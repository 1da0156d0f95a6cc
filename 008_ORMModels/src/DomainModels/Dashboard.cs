/*
 * Describes one dashboard as an aggregate root: its display settings, such as theme, refresh and
 * filter-bar flags, and the sets of tiles, filtering tiles, dockable filtering items, text tiles
 * and view contents that belong to it. ID carries Insight.Database's RecordId attribute and four
 * of the sets carry ChildRecords, so Insight.Database can attach child rows to this record when it
 * reads one-to-many results. Every collection and PageSetup starts as an empty instance.
 * FilterModel, Owner, PublishFor, MappingGuid and BackgroundColor start as null. Only the ID
 * setter does more than store its value.
 */
using System;
using System.Collections.Generic;
using BICoreModels.DomainModel;
using BICoreModels;
using Insight.Database;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using BICoreModels.BusinessEntities;

namespace ORMModels.DomainModels
{
    public class Dashboard : Entity<string>, IAggregateRoot
    {
        private OnOpenType onOpen;
        private int version;
        private string mappingGuid;
        private bool isLoadAllData;
        private DashboardFilterModel filterModel;
        private int refreshTime;
        private bool isAutoRefreshEnabled;
        private string owner;
        private string description = string.Empty;
        private string onOpenElementId = string.Empty;
        /// <summary>
        /// These defaults differ from the type's zero value: an empty description and element id,
        /// the silver theme and a visible filter bar.
        /// </summary>
        private KendoTheme theme = KendoTheme.silver;
        private bool isFilterBarVisible = true;
        /// <summary>
        /// Each set starts empty so callers can add to it at once. A set uses its element type's
        /// own equality, so whether two tiles count as duplicates depends on DashboardTile and its
        /// base class.
        /// </summary>
        private HashSet<DashboardTile> tiles = new HashSet<DashboardTile>();
        private HashSet<DashboardFilteringTile> filteringTiles = new HashSet<DashboardFilteringTile>();
        private HashSet<DashboardDockableFilteringTile> dockableFilteringItems = new HashSet<DashboardDockableFilteringTile>();
        private HashSet<DashboardTextTile> textTiles = new HashSet<DashboardTextTile>();
        private HashSet<DashboardViewContent> viewsContent = new HashSet<DashboardViewContent>();
        private PageSetupEntity pageSetup = new PageSetupEntity();
        /// <summary>
        /// The filtering panel is also visible until it is turned off.
        /// </summary>
        private bool isFilteringPanelVisible = true;
        private string publishFor;
        private DashboardFilteringPanelLocationEnum _filteringPanelLocation;
        private string backgroundColor;
        /// <summary>
        /// Leaves ID unset, so the base Id keeps its default until a mapper or caller assigns it.
        /// </summary>
        public Dashboard()
            : base()
        {
        }

        /// <summary>
        /// Assigns through the property setters, so iD goes through Asserter.AssertArgumentNotNull
        /// just as a later assignment would.
        /// </summary>
        public Dashboard(string iD, string description, OnOpenType onOpen,
            KendoTheme theme, int version, HashSet<DashboardTile> tiles)
            : base()
        {
            ID = iD;
            Description = description;
            OnOpen = onOpen;
            Theme = theme;
            Version = version;
            // Stores the caller's set itself, not a copy, and a null argument replaces the default
            // empty set with null.
            Tiles = tiles;

        }
        /// <summary>
        /// Record id that Insight.Database uses to match child rows to this dashboard; reads and
        /// writes go to the base Id.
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
        public string Description
        {
            get { return description; }
            set { description = value; }
        }
        public OnOpenType OnOpen
        {
            get { return onOpen; }
            set { onOpen = value; }
        }
        public string OnOpenElementId
        {
            get { return onOpenElementId; }
            set { onOpenElementId = value; }
        }
        public KendoTheme Theme
        {
            get { return theme; }
            set { theme = value; }
        }
        public int Version
        {
            get { return version; }
            set { version = value; }
        }
        public string MappingGuid
        {
            get { return mappingGuid; }
            set { mappingGuid = value; }
        }
        public bool IsLoadAllData
        {
            get { return isLoadAllData; }
            set { isLoadAllData = value; }
        }
        public bool IsFilterBarVisible
        {
            get { return isFilterBarVisible; }
            set { isFilterBarVisible = value; }
        }
        [ChildRecords]
        public HashSet<DashboardTile> Tiles
        {
            get { return tiles; }
            set { tiles = value; }
        }
        [ChildRecords]
        public HashSet<DashboardFilteringTile> FilteringTiles
        {
            get { return filteringTiles; }
            set { filteringTiles = value; }
        }
        [ChildRecords]
        public HashSet<DashboardDockableFilteringTile> DockableFilteringItems
        {
            get { return dockableFilteringItems; }
            set { dockableFilteringItems = value; }
        }
        [ChildRecords]
        public HashSet<DashboardTextTile> TextTiles
        {
            get { return textTiles; }
            set { textTiles = value; }
        }
        /// <summary>
        /// Unlike the four sets above, this one has no ChildRecords attribute, so
        /// Insight.Database's child-record mapping does not target it.
        /// </summary>
        public HashSet<DashboardViewContent> ViewsContent
        {
            get { return viewsContent; }
            set { viewsContent = value; }
        }
        /// <summary>
        /// Null until assigned; DashboardFilterModel's list constructor can build one from JSON
        /// strings.
        /// </summary>
        public DashboardFilterModel FilterModel
        {
            get { return filterModel; }
            set { filterModel = value; }
        }
        public PageSetupEntity PageSetup
        {
            get { return pageSetup; }
            set { pageSetup = value; }
        }

        /// <summary>
        /// No range check; with the defaults RefreshTime is 0 and IsAutoRefreshEnabled is false.
        /// </summary>
        public int RefreshTime
        {
            get { return refreshTime; }
            set { refreshTime = value; }
        }

        public bool IsAutoRefreshEnabled
        {
            get { return isAutoRefreshEnabled; }
            set { isAutoRefreshEnabled = value; }
        }
        public bool IsFilteringPanelVisible
        {
            get { return isFilteringPanelVisible; }
            set { isFilteringPanelVisible = value; }
        }
        public string Owner
        {
            get { return owner; }
            set { owner = value; }
        }
        public string PublishFor
        {
            get { return publishFor; }
            set { publishFor = value; }
        }
        public DashboardFilteringPanelLocationEnum FilteringPanelLocation
        {
            get { return _filteringPanelLocation; }
            set { _filteringPanelLocation = value; }
        }

        public string BackgroundColor
        {
            get { return backgroundColor; }
            set { backgroundColor = value; }
        }
    }
}
