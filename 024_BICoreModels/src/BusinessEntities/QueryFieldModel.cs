namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A field of an aggregate query; without an aggregation the field is read as it is.
    /// </summary>
    public class QueryFieldModel
    {
        public QueryFieldModel()
        {
        }

        public QueryFieldModel(string fieldKeyInScript, QueryAggregationModel aggregation)
        {
            FieldKeyInScript = fieldKeyInScript;
            Aggregation = aggregation;
        }

        public string FieldKeyInScript { get; set; }
        public QueryAggregationModel Aggregation { get; set; }
    }
}
