/*
 * A data source record keyed by ID for Insight.Database. It holds its WhereClause, with the field
 * and table rows attached as child records.
 */
using Insight.Database;
using System.Collections.Generic;

namespace ORMModels.Views
{
    public class OlapDataSourceViewWithAllEntities
    {
        [RecordId]
        public string? ID { get; set; }
        public string? WhereClause { get; set; }
        [ChildRecords]
        public List<SqlGenerationOlapDataSourceField> Fields { get; set; } = new();
        [ChildRecords]
        public List<SqlGenerationOlapDataSourceTable> Tables { get; set; } = new();
    }
}
