/*
 * Describes one column of a SQL data source as a settable record: where it sits (server, schema,
 * table and their aliases), how it is named and shown, and its original and mapped types, with
 * size and precision held as strings. It also carries field keys, an expression, a read-only Key
 * and an Initialize step.
 */
using System;

namespace BICoreModels.Interfaces
{
    public interface ISQLInfoColumn
    {
        string FieldKey { get; set; }
        string FieldKeyBinding { get; set; }
        string FieldKeyInScript { get; set; }

        string ServerName { get; set; }
        string Schema { get; set; }
        string TableName { get; set; }
        string TableAlias { get; set; }
        string ColumnName { get; set; }
        string ColumnAlias { get; set; }
        string HeaderText { get; set; }
        string TypeOriginal { get; set; }
        int TypeCode { get; set; }
        string FullTypeName { get; set; }
        DrataliaDataTypes DataType { get; set; }
        string MaxLength { get; set; }
        string Numeric_Precision { get; set; }
        string Numeric_Scale { get; set; }
        string DateTime_Precision { get; set; }
        string Description { get; set; }
        string Expression { get; set; }


        int DataFieldType { get; set; }
        DataFieldTypeGroup DataFieldTypeGroup { get; set; }

        /// <summary>
        /// Key has no setter, so callers can read it but never assign it through this interface.
        /// </summary>
        string Key { get; }

        void Initialize();
    }
}
