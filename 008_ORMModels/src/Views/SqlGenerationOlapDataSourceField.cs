using Insight.Database;

namespace ORMModels.Views
{
    public class SqlGenerationOlapDataSourceField
    {
        [RecordId]
        public string? ID { get; set; }

        [ParentRecordId]
        public string? DataSourceID { get; set; }

        /// <summary>
        /// TableID carries ChildRecords on purpose, because Insight.Database needs it there to
        /// attach Table to the field.
        /// </summary>
        [ChildRecords] // intended to be like that, this is the way to make insight work
        public string? TableID { get; set; }
        public string? Name { get; set; }        
        public string? SQLCalculation { get; set; }

        [ChildRecords]
        public SqlGenerationOlapDataSourceTable Table { get; set; }
    }
}
