/*
 * Pairs a description with the number of columns it spans.
 */
namespace BICoreModels.BusinessEntities
{
    public class ExcelPivot
    {
        public string Description { get; set; }

        public int ColSpan { get; set; }
    }
}
