/*
 * Describes one column of a SQL source: where it lives (server, schema, table and alias), how it
 * is labelled, and its type metadata, with strings defaulting to empty. Key joins the table and
 * column names for lookups. Initialize is called once those names are set and fills the derived
 * keys FieldKey, FieldKeyBinding and FieldKeyInScript. ReplaceSpecialCharactor turns names into
 * text of letters, digits and underscores for the binding key.
 */
using BICoreModels.Interfaces;
using Shared.Objects;

using System;

using System.ComponentModel.DataAnnotations;
using System.Text;
using System.Text.RegularExpressions;

using static System.Net.Mime.MediaTypeNames;

namespace BICoreModels.BusinessEntities
{
    public class SQLInfoColumnEntity : ISQLInfoColumn
    {
        #region Properties

        public string FieldKey { get; set; } = string.Empty;
        public string FieldKeyBinding { get; set; } = string.Empty;
        public string FieldKeyInScript { get; set; } = string.Empty;
        public string PivotBindingLabel { get; set; } = string.Empty;

        public string ServerName { get; set; } = string.Empty;

        public string Schema { get; set; } = string.Empty;

        public string TableName { get; set; } = string.Empty;

        public string TableAlias { get; set; } = string.Empty;

        public string ColumnName { get; set; } = string.Empty;

        public string ColumnAlias { get; set; } = string.Empty;

        public string HeaderText { get; set; } = string.Empty;

        public string TypeOriginal { get; set; } = string.Empty;

        public string FullTypeName { get; set; } = string.Empty;

        public string Numeric_Precision { get; set; } = string.Empty;

        public string MaxLength { get; set; } = string.Empty;

        public string Numeric_Scale { get; set; } = string.Empty;

        public string DateTime_Precision { get; set; } = string.Empty;

        public string Description { get; set; } = string.Empty;

        public string Expression { get; set; } = string.Empty;

        public bool IsSlice { get; set; }
        public int DataFieldType { get; set; }
        public DrataliaDataTypes DataType { get; set; }
        public DataFieldTypeGroup DataFieldTypeGroup { get; set; }
        public int TypeCode { get; set; }

        public bool IsProcessField { get; set; }

        #endregion Properties

        public SQLInfoColumnEntity()
        {
        }

        /// <summary>
        /// Marked as the DataAnnotations key. The alias is appended with no separator, and only
        /// when it is set and differs from the column name. Table Orders, column Id, alias OrderId
        /// gives "Orders.IdOrderId"; alias Id gives "Orders.Id".
        /// </summary>
        [Key]
        public string Key
        {
            get
            {
                string key = TableName + "." + ColumnName;

                if (!String.IsNullOrEmpty(ColumnAlias) && ColumnAlias != ColumnName)
                {
                    key = String.Concat(key, ColumnAlias);
                }

                return key;
            }
        }
        /// <summary>
        /// Reads TableAlias, TableName and ColumnName, so call it after they are set and again if
        /// they change; a null ColumnName throws. A non-empty TableAlias wins over TableName in
        /// FieldKey, FieldKeyBinding and the general FieldKeyInScript case.
        /// </summary>
        public void Initialize()
        {
            FieldKey = !string.IsNullOrEmpty(TableAlias) ? TableAlias + "." + ColumnName : TableName + "." + ColumnName;
            var encodedBytes = Encoding.GetEncoding("ISO-8859-8").GetBytes(FieldKey);
            var encodedFieldKey = Encoding.UTF8.GetString(encodedBytes);
            encodedBytes = null;


            // Example: table "Order Lines", column "Qty" and no alias give
            // "Binding_Order32Lines_Qty", because the space becomes 32.
            FieldKeyBinding = !string.IsNullOrEmpty(TableAlias) ? "Binding_" + ReplaceSpecialCharactor(TableAlias) + "_" + ReplaceSpecialCharactor(ColumnName) :
                "Binding_" + ReplaceSpecialCharactor(TableName) + "_" + ReplaceSpecialCharactor(ColumnName);


            string tableName = this.TableName;
            string columnName = this.ColumnName;



            // Only a fully bracketed name is unwrapped and has its spaces turned into underscores,
            // so "[Run Date]" becomes "Run_Date".
            if (columnName.StartsWith("[") && columnName.EndsWith("]"))
            {
                columnName = columnName.Substring(1, columnName.Length - 2);
                columnName = columnName.Replace(" ", "_");
            }

            // Table names *SERVER and *CLIENT drop the asterisk, ignore TableAlias and return
            // before the RegexHelper step. For example, *SERVER with column "[Run Date]" gives
            // "SERVER_Run_Date". FieldKey and FieldKeyBinding above still hold the asterisk form.
            if (tableName == "*SERVER")
            {
                tableName = "SERVER";
                FieldKeyInScript = tableName + "_" + columnName;
                return;
            }


            if (tableName == "*CLIENT")
            {
                tableName = "CLIENT";
                FieldKeyInScript = tableName + "_" + columnName;
                return;
            }

            FieldKeyInScript = !string.IsNullOrEmpty(TableAlias) ? TableAlias + "_" + columnName :
              TableName + "_" + columnName;

            FieldKeyInScript = RegexHelper.GetFieldKeyInScript(FieldKeyInScript);
        }

        /// <summary>
        /// Repeatedly finds runs of characters outside letters, digits and underscore. Each time it
        /// replaces every occurrence of the first run with the decimal value of that run's first
        /// UTF-16 little-endian byte. The replacements are digits, which never match, so the loop
        /// ends. A space gives 32, and a run such as "()" gives 40, since only the first byte
        /// counts. A null value throws.
        /// </summary>
        public static string ReplaceSpecialCharactor(string value)
        {
            MatchCollection matchensList = Regex.Matches(value, "[^a-zA-Z0-9_]+");

            while (matchensList.Count > 0)
            {
                value = value.Replace(matchensList[0].Value, Encoding.Unicode.GetBytes(matchensList[0].Value)[0].ToString());
                matchensList = Regex.Matches(value, "[^a-zA-Z0-9_]+");
            }
            return value;
        }
    }
}
