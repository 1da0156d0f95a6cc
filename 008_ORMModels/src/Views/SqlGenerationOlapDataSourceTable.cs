/*
 * A table row keyed by ID for Insight.Database, linked to its data source through DataSourceID. It
 * holds the table name, alias and fact-table flag.
 */
using Insight.Database;

namespace ORMModels.Views
{
    public class SqlGenerationOlapDataSourceTable
    {
        [RecordId]
        public string? ID { get; set; }

        [ParentRecordId]
        public string? DataSourceID { get; set; }
        public string? Name { get; set; }
        public string? Alias { get; set; }
        public bool IsFactTable { get; set; }
    }
}
