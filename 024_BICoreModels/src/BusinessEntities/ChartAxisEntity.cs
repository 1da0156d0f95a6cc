/*
 * Holds the settings of one chart Y axis: visibility, grid, side, title, scaling range, number
 * format indexes and an optional marked zone, plus per-language versions of the axis name and
 * title. It carries values only and does not enforce any relation between them.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Represents a Axis
    /// </summary>
    public class ChartAxisEntity
    {
        #region Commission section
        public List<MultilangResourceEntity> YAxisNameMultilang { get; set; } = new List<MultilangResourceEntity>();
        public List<MultilangResourceEntity> YAxisTitleMultilang { get; set; } = new List<MultilangResourceEntity>();
        #endregion
        public ChartAxisEntity()
        {
        }
        /// <summary>
        /// GUID
        /// </summary>
        public string Guid { get; set; }
        /// <summary>
        /// Internal Name
        /// </summary>
        public string YAxisName { get; set; }
        public bool YAxisShow { get; set; }
        public bool YAxisGridShow { get; set; }
        public bool YAxisOnRight { get; set; }
        public string YAxisTitle { get; set; }
        /// <summary>
        /// YAxisMin and YAxisMax are plain doubles; nothing in this class keeps Min below Max or
        /// ties them to YAxisAutoScaleEnabled.
        /// </summary>
        public bool YAxisAutoScaleEnabled { get; set; }
        public double YAxisMin { get; set; }
        public double YAxisMax { get; set; }
        public int YAxisFormatIndex { get; set; }
        public int YAxisFormatDecimalsIndex { get; set; }
        public bool ShowMarkedZone { get; set; }
        public double MarkedZoneStartY { get; set; }
        public double MarkedZoneEndY { get; set; }
        public string MarkedZoneBackground { get; set; }
        public double MarkedZoneOpacity { get; set; }
    }
}
