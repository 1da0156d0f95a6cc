/*
 * Describes one column of a view. It holds sparkline, total and calculation settings, and layout
 * values such as width, frozen and visible kept as strings. It also holds an optional subtotal
 * type, headings and dynamic label styling for the measure.
 */
using System.ComponentModel;

namespace BICoreModels.BusinessEntities
{
    public class ViewColumnEntity : ViewEntityBase
    {
        public SparklineColumnProperties SparklineProperties { get; set; }
        public ShowTotalForEntity ShowTotalFor { get; set; }
        public CalculationEntity Calculation { get; set; }

        public string FieldType { get; set; }
        public string Frozen { get; set; }
        public string Width { get; set; }
        public string Visible { get; set; }

        public SubTotalTypes? SubTotal { get; set; }

        [Description("Add a new column after the pivot to display the total of each column across all pivoted data.")]
        public bool IsShowInPivotTotal { get; set; }

        /// <summary>
        /// A boolean separate from the string Visible above. The constructor sets it true.
        /// </summary>
        public bool IsVisible { get; set; }

        public DynamicLabelMeasureProperty DynamicLabelMeasuresProperty { get; set; }

        public string ColumnGroupHeading { get; set; }

        public string ColumnHeading { get; set; }


        /// <summary>
        /// The base constructor runs first. Then all four nested objects are created, so
        /// SparklineProperties and DynamicLabelMeasuresProperty come with their own constructor
        /// defaults already applied.
        /// </summary>
        public ViewColumnEntity() : base()
        {
            Calculation = new();
            ShowTotalFor = new();
            SparklineProperties = new();
            DynamicLabelMeasuresProperty = new();
            IsVisible = true;
        }
    }
}
