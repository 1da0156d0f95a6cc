/*
 * Describes one chart series: its per-language names, the axis it is drawn against (stored as a
 * string), its drawing subtype, up to four data-item field keys, and label, percent-of-total and
 * tooltip display choices given as indexes.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Represents a Column/Group
    /// </summary>
    public class ChartSeriesEntity
    {
        #region Commission section
        public List<MultilangResourceEntity> SeriesNameMultilang { get; set; } = new List<MultilangResourceEntity>();
        #endregion
        public ChartSeriesEntity()
        {
        }
        /// <summary>
        /// GUID
        /// </summary>
        public string Guid { get; set; }
        /// <summary>
        /// Internal Name
        /// </summary>
        public string SeriesName { get; set; }
        /// <summary>
        /// Wich Axis is used for this Series
        /// </summary>
        public string Axis { get; set; }
        public CommandCenterTypeViewSubType SeriesType { get; set; }
        /// <summary>
        /// The four field keys are independent strings with no default, so any of them may be null
        /// on a new series.
        /// </summary>
        public string FirstDataItemFieldKey { get; set; }
        public string SecondDataItemFieldKey { get; set; }
        public string ThirdDataItemFieldKey { get; set; }
        public string FourthDataItemFieldKey { get; set; }
        public bool ShowLinePoints { get; set; }
        public bool ShowLabels { get; set; }
        public bool ShowPercentOfTotalLabels { get; set; }
        /// <summary>
        /// TooltipIndex is the only index here with a non-zero default: a new series starts at 2,
        /// while the label indexes start at 0.
        /// </summary>
        public int TooltipIndex { get; set; } = 2;
        public int LabelsIndex { get; set; }
        /// <summary>
        /// Index
        /// </summary>
        public int LabelFormatIndex { get; set; }
        /// <summary>
        /// Index
        /// </summary>
        public int LabelFormatDecimalsIndex { get; set; }
        /// <summary>
        /// Index
        /// </summary>
        public int PercentOfTotalLabelFormatDecimalsIndex { get; set; }
    }
}
