/*
 * Identifies a field by table alias and field name, with the table name carried along. Equality
 * and hashing use only TableAlias and FieldName, so mappings that differ only in TableName are
 * equal and collapse to one entry in a set or dictionary.
 */
#region

using System;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessFieldTableMapping : IEquatable<ProcessFieldTableMapping>
    {
        public ProcessFieldTableMapping()
        {
        }

        public ProcessFieldTableMapping(string tableName, string tableAlias, string fieldName)
        {
            TableName = tableName;
            TableAlias = tableAlias;
            FieldName = fieldName;
        }

        public string TableName { get; set; }
        public string TableAlias { get; set; }
        public string FieldName { get; set; }

        /// <summary>
        /// Alias-qualified key, such as "T1.Amount".
        /// </summary>
        public string GetFieldKey => TableAlias + "." + FieldName;

        public bool Equals(ProcessFieldTableMapping other)
        {
            return other != null && TableAlias == other.TableAlias && FieldName == other.FieldName;
        }

        public override int GetHashCode()
        {
            // Null parts contribute 0, consistent with Equals, where two null aliases compare
            // equal.
            return (TableAlias == null ? 0 : TableAlias.GetHashCode()) ^
                   (FieldName == null ? 0 : FieldName.GetHashCode());
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as ProcessFieldTableMapping);
        }
    }
}
