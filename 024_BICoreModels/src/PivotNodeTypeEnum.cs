/*
 * Kind of pivot node: default, non-measure with subtotal, or measure.
 */
namespace BICoreModels
{
    public enum PivotNodeTypeEnum
    {
        Default,
        NonMeasureWithSubTotal,
        Measure
    }
}
