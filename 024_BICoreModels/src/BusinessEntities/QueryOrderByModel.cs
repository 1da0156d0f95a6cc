namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// One ORDER BY entry of an aggregate query: a field, or its aggregation, and the direction.
    /// </summary>
    public class QueryOrderByModel
    {
        public QueryOrderByModel()
        {
        }

        public QueryOrderByModel(QueryOrderByDirection ascendingOrDescending, string fieldKeyInScript, QueryAggregationModel aggregation)
        {
            AscendingOrDescending = ascendingOrDescending;
            FieldKeyInScript = fieldKeyInScript;
            Aggregation = aggregation;
        }

        public QueryOrderByDirection AscendingOrDescending { get; set; }
        public string FieldKeyInScript { get; set; }
        public QueryAggregationModel Aggregation { get; set; }
    }
}
