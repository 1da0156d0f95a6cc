/*
 * A flat measure row for Insight.Database, keyed by ID. Both CubeID and ParentID carry the parent
 * record ID marker.
 */
using Insight.Database;

namespace ORMModels.Views
{
    public class RawMeasureView
    {
        [RecordId]
        public string? ID { get; set; }

        [ParentRecordId]
        public string? CubeID { get; set; }
        public string? Description { get; set; }
        public string? FieldKey { get; set; }

        public string? DataType { get; set; }
        public int? DataPrecision { get; set; }
        public int? DataScale { get; set; }
        public bool IsAggregate { get; set; }

        [ParentRecordId]
        public string? ParentID { get; set; }
    }
}
