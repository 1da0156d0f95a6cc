/*
 * Describes a saved dashboard layout as a tree. A DashLayoutEntity lists its top-level
 * SplitContainers. Each container keeps its children in an object list, so any kind of element can
 * be stored there. PaneGroupContainer holds the DashItemContent entries, and each entry carries
 * the display, chart, gauge, map, filter and dynamic-label settings for one dashboard item.
 * Everything is plain settable state with no behaviour, so producers and consumers of the layout
 * must agree on how the tree is built.
 */
using System;
using System.Collections.Generic;
using BICoreModels.Interfaces;
using Shared;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A flat bag of settings for any kind of item. Most fields only matter for one item kind, such
    /// as a gauge, a map, a filter list or a dynamic label, and the rest keep their defaults.
    /// </summary>
    public class DashItemContent
    {
        public string UniqueId { get; set; }
        public string SerializationTag { get; set; }
        public string DashItemTitle { get; set; }
        public string DashItemHeader { get; set; }
        /// <summary>
        /// Height and Width are absolute sizes, unlike the percentage sizes kept on the containers.
        /// </summary>
        public double Height { get; set; }
        public double Width { get; set; }
        public bool IsGpPanelVisible { get; set; }
        public bool IsClPanelVisible { get; set; }
        public bool IsPivotVisible { get; set; }
        public bool IsAutoRefreshEnabled { get; set; }
        public int AutoRefreshTime { get; set; }
        public bool IsFilterAreaVisible { get; set; }
        public bool IsChartLegendShow { get; set; }
        public LegendPosition ViewLegendPosition { get; set; }
        public CaltetixTheme ViewTheme { get; set; }
        public bool IsChartTitleShow { get; set; }
        public string FontFamily { get; set; } 
        public string FontStyle { get; set; } 
        public string FontWeight { get; set; } 
        public string Background { get; set; } 
        public string Foreground { get; set; } 
        public string BorderBrush { get; set; } 
        /// <summary>
        /// Alignment, colours and thickness are kept as strings, so they must be parsed by whatever
        /// renders the item.
        /// </summary>
        public string TextAlignement { get; set; } 
        public string BorderThickness { get; set; }
        public double FontSize { get; set; }
        public bool IsHeaderVisible { get; set; }
        public bool IsFooterVisible { get; set; }
        public CaltetixGaugeOrientation GaugeOrientation { get; set; }
        public CaltetixGaugeType GaugeType { get; set; }
        public bool IsCaltetixGaugeGroupVisible { get; set; }
        public LegendPosition GaugeGroupLocation { get; set; }
        public bool IsCaltetixGaugeAutoFit { get; set; }
        public bool IsCaltetixGaugeMarkerVisible { get; set; }
        public bool IsCaltetixGaugeBarIndicatorVisible { get; set; }
        public bool IsCaltetixGaugeNeedleVisible { get; set; }
        public MapMode MapMode { get; set; }
        public bool ShowLabel { get; set; }
        public int ZoomLevel { get; set; }
        public double CenterLongitude { get; set; }
        public double CenterLatitude { get; set; }
        public bool EnableFilteringOnClick { get; set; }
        public string FilterDescription { get; set; }
        public bool FilterDescVisible { get; set; }
        public string ParameterName { get; set; }
        /// <summary>
        /// FilterValues holds the available choices and SelectedFilterValues the chosen ones; both
        /// start as null rather than empty.
        /// </summary>
        public List<string> FilterValues { get; set; }
        public List<string> SelectedFilterValues { get; set; }
        /// <summary>
        /// Index of the column shown in the filter list; nothing here checks it against the data.
        /// </summary>
        public int DisplayColIndex { get; set; }
        public bool IsSingleSelction { get; set; }
        public double ButtonMaxSize { get; set; }
        public string DynDisplayFieldKey { get; set; }
        public string DynTitle { get; set; }
        public double DynTitleFontSize { get; set; }
        public double DynValueFontSize { get; set; }
        public double DynItemMargin { get; set; }
        public int DescriptionFormatIndex { get; set; }
        public string DynLblValues1FieldKey { get; set; }
        public double DynLblValue1FontSize { get; set; }
        public bool DynLblShowValueIndicator { get; set; }
        public bool DynLblShowValue1Indicator { get; set; }
        public CaltetixGaugeOrientation DynLblValuesOrientation { get; set; }
        public double DynLblValuesMargin { get; set; }
        /// <summary>
        /// Lists of views that this item filters when filtering on click is enabled; starts as
        /// null.
        /// </summary>
        public List<string> FilteringViews { get; set; }
        public bool AlwaysApplyFilter { get; set; }
        public string Owner { get; set; }
        public bool ShowSheetTitle { get; set; }
    }

    /// <summary>
    /// Root of a saved layout: overall container size, pane count, the top-level split containers,
    /// and what to open first.
    /// </summary>
    public class DashLayoutEntity
    {
        public double ContainerWidth { get; set; }
        public double ContainerHeight { get; set; }
        public int ContainerPaneCount { get; set; }
        /// <summary>
        /// Starts empty, so a new layout can be filled without a null check.
        /// </summary>
        public List<SplitContainer> SplitContainers { get; set; } = new List<SplitContainer>();
        public string Version { get; set; }
        /// <summary>
        /// Because this string property is named Guid, the simple name Guid inside this class
        /// refers to it and not to System.Guid, so creating a GUID here needs the full System.Guid
        /// name.
        /// </summary>
        public string Guid { get; set; }
        public OnOpenType OnOpenType { get; set; } 
        public string OnOpenId { get; set; }
        public string Name { get; set; }
    }

    /// <summary>
    /// A leaf group of dashboard items that shares one split orientation and a percentage share of
    /// its parent.
    /// </summary>
    public class PaneGroupContainer
    {
        public ContainerOrientation SplitOrientation { get; set; }
        /// <summary>
        /// The splitter offset is kept next to the percentages; nothing here keeps the two in step.
        /// </summary>
        public double SplitterChange { get; set; }
        public double PercentageWidth { get; set; }
        public double PercentageHeight { get; set; }
        public List<DashItemContent> DashItems { get; set; } = new List<DashItemContent>();
    }
    /// <summary>
    /// A node in the layout tree, docked at a position, with absolute and percentage sizes and an
    /// ordered list of children.
    /// </summary>
    public class SplitContainer
    {
        public SplitDockPosition SplitterDockPosition { get; set; }
        public ContainerOrientation SplitOrientation { get; set; }
        public double ContainerWidth { get; set; }
        public double ContainerHeight { get; set; }
        public double PercentageWidth { get; set; }
        public double PercentageHeight { get; set; }
        public double SplitterChange { get; set; }
        /// <summary>
        /// Typed as object, so elements of any type can be stored; code that reads it must check
        /// each element's runtime type.
        /// </summary>
        public List<Object> SplitContainerAndGroup { get; set; } = new List<Object>();
    }
}
