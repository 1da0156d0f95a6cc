/*
 * Pairs a field key with an optional summary function and renders the pair as a call expression.
 */
namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// Represents a Data Item.
    /// </summary>
    public class ColumnSFuncEntity
    {
        public string FieldKey { get; set; }
        public string SummaryFunction { get; set; } = null;

        public string ToStatement
        {
            get
            {
                // Function "sum" with key "Sales" gives "SUM(Sales)"; a null or empty function
                // gives "Sales".
                if (string.IsNullOrEmpty(SummaryFunction))
                {
                    return FieldKey;
                }
                else
                {
                    return SummaryFunction.ToUpper() + "(" + FieldKey + ")";
                }
            }
        }
    }
}
