namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The aggregate function of a query field (sum, count, min, max, avg), optionally over
    /// distinct values only.
    /// </summary>
    public class QueryAggregationModel
    {
        public string Aggregator { get; set; }
        public bool IsDistinct { get; set; }
    }
}
