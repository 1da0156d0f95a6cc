// Stand-in for the Insight.Database library: only the record-mapping attributes that the ORM models carry.
// Nothing here reads them; the models only need them to compile.
using System;

namespace Insight.Database
{
    [AttributeUsage(AttributeTargets.Field | AttributeTargets.Property)]
    public class RecordIdAttribute : Attribute
    {
        public RecordIdAttribute() { }
        public RecordIdAttribute(int order) { Order = order; }
        public int Order { get; }
    }

    [AttributeUsage(AttributeTargets.Field | AttributeTargets.Property)]
    public class ParentRecordIdAttribute : Attribute
    {
        public ParentRecordIdAttribute() { }
        public ParentRecordIdAttribute(int order) { Order = order; }
        public int Order { get; }
    }

    [AttributeUsage(AttributeTargets.Field | AttributeTargets.Property)]
    public class ChildRecordsAttribute : Attribute
    {
    }

    [AttributeUsage(AttributeTargets.Field | AttributeTargets.Property)]
    public class ColumnAttribute : Attribute
    {
        public ColumnAttribute(string columnName) { ColumnName = columnName; }
        public string ColumnName { get; }
    }
}
