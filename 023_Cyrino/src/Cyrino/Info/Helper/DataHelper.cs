/*
 * Holds static helpers that turn JSON payloads into data and metadata structures and build SQL
 * fragments in the dialect of each supported data source type. The SQL builders share one pattern,
 * a switch on DataSourceType. AddBrackets and GetOledbDelimiters supply identifier quoting.
 * FormatFieldWithBrackets builds select-list items on top of AddBrackets, and FormatCoalesce wraps
 * those items in null handling. ApplyQueryLimit clamps a row count before FormatTopForQuery
 * splices it into the statement. The three static settings are shared process-wide, and no method
 * here reads them.
 */
using System;
using System.Collections.Generic;
using System.Data.OleDb;
using System.Windows.Threading;
using BICoreModels;
using BICoreModels.BusinessEntities;
using Newtonsoft.Json;
using Shared.Objects;

namespace Cyrino.Info.Helper
{
    public static class DataHelper
    {
        /// <summary>
        /// Process-wide flags and URL, exposed through plain get/set properties with no validation.
        /// </summary>
        private static bool _isDistribution = false;
        private static bool _isViewerOnly = false;
        private static string _webURL = null;

        public static bool IsDistribution
        {
            get { return _isDistribution; }
            set { _isDistribution = value; }
        }

        public static bool IsViewerOnly
        {
            get { return _isViewerOnly; }
            set { _isViewerOnly = value; }
        }
        public static string WebURL
        {
            get { return _webURL; }
            set { _webURL = value; }
        }

        /// <summary>
        /// Queues the action on the dispatcher of the calling thread and returns at once; the
        /// action runs only when that thread processes its dispatcher queue.
        /// </summary>
        public static void Invoke(System.Action action)
        {
            Dispatcher.CurrentDispatcher.BeginInvoke(action);
        }

        /// <summary>
        /// These wrappers hand the JSON to Json.NET unchanged, so malformed input throws and a JSON
        /// null yields null.
        /// </summary>
        public static List<SQLInfoColumnEntity> GetMetaData(string json)
        {
            return JsonConvert.DeserializeObject<List<SQLInfoColumnEntity>>(json);
        }

        public static DataStructure GetDataAndMetaData(string json)
        {
            return JsonConvert.DeserializeObject<DataStructure>(json);
        }

        /// <summary>
        /// Merges paged DataStructure payloads into one: rows from every payload are concatenated
        /// in list order, while metadata comes only from the last payload. Each string is removed
        /// as it is read, so the caller's list is empty afterwards; an empty list yields an empty
        /// Data array and null MetaData.
        /// </summary>
        public static DataStructure GetDataAndMetaData(List<String> jsons)
        {
            DataStructure datastr = null;
            List<string[]> datarows = new List<string[]>();
            SQLInfoColumnEntity[] metdatacol = null;
            while (jsons.Count > 0)
            {
                datastr = JsonConvert.DeserializeObject<DataStructure>(jsons[0]);
                // Only the last remaining item supplies metadata; with three payloads, MetaData is
                // taken from the third.
                if (jsons.Count == 1)
                {
                    metdatacol = datastr.MetaData;
                }
                jsons.RemoveAt(0);
                datarows.AddRange(datastr.Data);
            }
            return new DataStructure { Data = datarows?.ToArray(), MetaData = metdatacol };
        }

        public static PromptStructure GetPrompt(string json)
        {
            return JsonConvert.DeserializeObject<PromptStructure>(json);
        }

        public static string[][] GetData(string json)
        {
            return JsonConvert.DeserializeObject<string[][]>(json);
        }
        public static List<List<string>> GetDataAsList(string json)
        {
            return JsonConvert.DeserializeObject<List<List<string>>>(json);
        }

        /// <summary>
        /// Splits the name on dots and wraps each non-empty segment in the dialect's quote pair,
        /// rejoining with dots: for SQL Server "dbo.Orders" becomes "[dbo].[Orders]" and "a..b"
        /// becomes "[a].[b]". Types not handled below, or OLEDB with an unrecognised
        /// FieldDelimiter, get empty delimiters, so the segments are rejoined unquoted.
        /// </summary>
        public static string AddBrackets(string field, DataSourceEntity dataSource, bool trimNameForOracleDataSource = false)
        {
            string startDelimiter = string.Empty;
            string endDelimiter = string.Empty;
            string formattedField = string.Empty;
            string[] fieldString = field.Split(".".ToCharArray());
            const string brackets = "[]";
            const string doubleQuotes = "\"\"";
            const string tildes = "``";

            switch (dataSource.DataSourceType)
            {
                case DataSourceType.SQLSERVER:
                case DataSourceType.AZURE_SQL_DATA_WAREHOUSE:
                case DataSourceType.ACCESS:
                    startDelimiter = brackets[0].ToString();
                    endDelimiter = brackets[1].ToString();
                    break;
                case DataSourceType.MYSQL:
                    startDelimiter = tildes[0].ToString();
                    endDelimiter = tildes[1].ToString();
                    break;
                case DataSourceType.ISERIES:
                case DataSourceType.ORACLE:
                case DataSourceType.ODBC_POSTGRESQL:
                case DataSourceType.ODBCSQLSERVER:
                    startDelimiter = doubleQuotes[0].ToString();
                    endDelimiter = doubleQuotes[1].ToString();
                    break;
                case DataSourceType.OLEDB:
                    GetOledbDelimiters(dataSource.FieldDelimiter, out startDelimiter, out endDelimiter);
                    break;
            }

            for (int count = 0; count < fieldString.Length; count++)
            {
                if (!string.IsNullOrEmpty(fieldString[count]))
                {
                    if (!string.IsNullOrEmpty(formattedField))
                    {
                        formattedField += ".";
                    }

                    // With the flag set, Oracle segments longer than 30 characters are cut to
                    // their first 30 before quoting; other segments and other types pass whole.
                    if (dataSource.DataSourceType == DataSourceType.ORACLE && trimNameForOracleDataSource && fieldString[count].Length > 30)
                    {
                        formattedField += startDelimiter + fieldString[count].Substring(0, 30) + endDelimiter;
                    }
                    else
                    {
                        formattedField += startDelimiter + fieldString[count] + endDelimiter;
                    }
                }
            }
            return formattedField;
        }

        /// <summary>
        /// Only int-parsable text counts: "1.5", values outside the Int32 range and null all give
        /// false.
        /// </summary>
        public static bool IsNumeric(string number)
        {
            return int.TryParse(number, out int result);
        }

        /// <summary>
        /// Wraps the formatted column (no alias) in the dialect's null replacement; valueIfNull is
        /// inserted verbatim, so it must already be a valid SQL literal or expression.
        /// </summary>
        public static string FormatCoalesce(ColumnInfo column, string valueIfNull, DataSourceEntity dataSource)
        {
            switch (dataSource.DataSourceType)
            {
                case DataSourceType.ACCESS:
                    return "IIf(" + FormatFieldWithBrackets(column, dataSource, false) + " is Null," + valueIfNull + "," + FormatFieldWithBrackets(column, dataSource, false) + ")";
                // Oracle keeps a plain COALESCE only for "0"; any other default converts the
                // column with TO_NCHAR and prefixes the default with N, so a valueIfNull of 'n/a'
                // yields N'n/a'.
                case DataSourceType.ORACLE:
                    if (valueIfNull == "0")
                        return "COALESCE(" + FormatFieldWithBrackets(column, dataSource, false) + "," + valueIfNull + ")";
                    return "COALESCE(TO_NCHAR(" + FormatFieldWithBrackets(column, dataSource, false) + "), N" + valueIfNull + ")";
                default:
                    return "COALESCE(" + FormatFieldWithBrackets(column, dataSource, false) + "," + valueIfNull + ")";
            }
        }

        public static string FormatParam(int count, DataSourceEntity dataSource)
        {
            switch (dataSource.DataSourceType)
            {
                case DataSourceType.ORACLE:
                    return ":param" + count;
                case DataSourceType.OLEDB:
                case DataSourceType.MYSQL:
                case DataSourceType.ACCESS:
                case DataSourceType.ODBCSQLSERVER:
                    return "?";
                default:
                    return "@param" + count;
            }
        }

        /// <summary>
        /// Clamps the requested row count to prc.Performance.MaximumRecords when that limit is
        /// positive, then delegates to FormatTopForQuery. With a limit of 500, topX "1000" becomes
        /// "500", "200" stays, and null or non-numeric text becomes "500". Without a positive limit
        /// topX passes unchanged, so null or non-numeric text leaves the statement as is.
        /// </summary>
        public static string ApplyQueryLimit(string sqlString, ProcessInfo prc, DataSourceType dataSourceType, string topX = null)
        {
            if (prc == null) { throw new ArgumentNullException("prc"); }

            if (prc.Performance != null && prc.Performance.MaximumRecords > 0)
            {
                if (int.TryParse(topX, out int maxTopRecords))
                {
                    if (maxTopRecords > prc.Performance.MaximumRecords)
                    {
                        topX = prc.Performance.MaximumRecords.ToString(CultureSettings.CaltetixDefaultCulture);
                    }
                }
                else
                {
                    topX = prc.Performance.MaximumRecords.ToString(CultureSettings.CaltetixDefaultCulture);
                }
            }
            sqlString = FormatTopForQuery(sqlString, topX, dataSourceType);
            return sqlString;
        }

        /// <summary>
        /// Splices a row limit into the statement using the dialect's syntax; a topX that does not
        /// parse as an int, or an unlisted type, returns the statement untouched.
        /// </summary>
        public static string FormatTopForQuery(string statement, string topX, DataSourceType dataSourceType)
        {
            System.Text.StringBuilder query = new System.Text.StringBuilder("");
            if ((topX != null) && (topX.Length > 0) && IsNumeric(topX))
            {
                switch (dataSourceType)
                {
                    case DataSourceType.SQLSERVER: //sqlserver
                    case DataSourceType.AZURE_SQL_DATA_WAREHOUSE:
                    case DataSourceType.ACCESS:
                    case DataSourceType.ODBCSQLSERVER:
                        // Replace is case-sensitive and rewrites every occurrence of the text;
                        // DISTINCT is checked first so TOP lands after it, as in "SELECT DISTINCT
                        // TOP 10 ".
                        if (statement.Contains("SELECT DISTINCT "))
                        {
                            query.Append(statement.Replace("SELECT DISTINCT ", string.Format("SELECT DISTINCT TOP {0} ", topX)));
                        }
                        else
                        {
                            query.Append(statement.Replace("SELECT ", string.Format("SELECT TOP {0} ", topX)));
                        }
                        break;
                    case DataSourceType.MYSQL: //mysql
                    case DataSourceType.ODBC_POSTGRESQL:
                        query.Append(statement);
                        query.Append(" LIMIT " + topX);
                        break;
                    case DataSourceType.ISERIES: //DB2
                        // FETCH FIRST has to precede the WITH UR isolation clause, so it is
                        // inserted ahead of that clause when present and appended otherwise.
                        if (statement.Contains(" WITH UR"))
                        {
                            query.Append(statement.Replace(" WITH UR", " FETCH FIRST " + topX + " ROWS ONLY WITH UR"));
                        }
                        else
                        {
                            query.Append(statement);
                            query.Append(" FETCH FIRST " + topX + " ROWS ONLY");
                        }
                        break;
                    case DataSourceType.ORACLE: //oracle
                        // Oracle wraps the statement in a subquery filtered on ROWNUM; topX "10"
                        // gives "Select * from (...) where ROWNUM <= 10".
                        query.Append("Select * from (" + statement + ") where ROWNUM <= " + topX);
                        break;
                    default:
                        query.Append(statement);
                        break;
                }
            }
            else
            {
                query.Append(statement);
            }
            return query.ToString();
        }

        /// <summary>
        /// Doubles single quotes so the name can sit inside a SQL string literal; for Oracle the
        /// result is also cut to 30 characters and spaces become underscores, so "Order's total"
        /// becomes "Order''s_total".
        /// </summary>
        public static string GetColumnDescription(ColumnInfo column, DataSourceEntity dataSource)
        {
            System.Text.StringBuilder columnDescription = new System.Text.StringBuilder();
            if (dataSource.DataSourceType == DataSourceType.ORACLE)
            {
                columnDescription.Append(column.ColumnDescriptiveName.Replace("'", "''").Substring(0, Math.Min(30, column.ColumnDescriptiveName.Length)).Replace(" ", "_"));
            }
            else
            {
                columnDescription.Append(column.ColumnDescriptiveName.Replace("'", "''"));
            }
            return columnDescription.ToString();
        }

        /// <summary>
        /// Non-calculated columns are quoted through AddBrackets, while calculated ones go through
        /// ProcessEntity.ReplaceReservedWordsForCalculations instead. With withColumnAlias set,
        /// ColumnName is added as an alias in the dialect's form.
        /// </summary>
        public static string FormatFieldWithBrackets(ColumnInfo column, DataSourceEntity dataSource, bool withColumnAlias = false)
        {
            System.Text.StringBuilder result = new System.Text.StringBuilder("");

            string sourceField = (!column.IsCalculatedField) ?
                                   AddBrackets(column.ColumnFullName_ServerCalcAlone, dataSource) :
                                   ProcessEntity.ReplaceReservedWordsForCalculations(column.ColumnFullName_ServerCalcAlone, dataSource.DataSourceType, dataSource.FieldDelimiter);
            if (!withColumnAlias)
            {
                result.Append(sourceField);
            }
            else
            {
                switch (dataSource.DataSourceType)
                {
                    case DataSourceType.SQLSERVER:
                        // SQL Server uses the 'alias' = expression form, with quotes in the name
                        // doubled so the string literal stays valid.
                        result.Append("'" + column.ColumnName.Replace("'", "''") + "' = ");
                        result.Append(sourceField);
                        break;
                    case DataSourceType.AZURE_SQL_DATA_WAREHOUSE:
                    case DataSourceType.ACCESS:
                        result.Append(sourceField);
                        result.Append(" as [" + column.ColumnName + "]");
                        break;
                    case DataSourceType.MYSQL:
                        result.Append(sourceField);
                        result.Append(" as `" + column.ColumnName + "`");
                        break;
                    case DataSourceType.ISERIES:
                    case DataSourceType.ODBC_POSTGRESQL:
                    case DataSourceType.ODBCSQLSERVER:
                        result.Append(sourceField);
                        result.Append(" as \"" + column.ColumnName + "\"");
                        break;
                    case DataSourceType.ORACLE:
                        result.Append(sourceField);
                        // The Oracle alias has no AS keyword, is cut to 30 characters and has its
                        // spaces replaced by underscores.
                        result.Append(" \"" + (column.ColumnName.Substring(0, System.Math.Min(30, column.ColumnName.Length)).Replace(" ", "_")) + "\"");
                        break;
                    case DataSourceType.OLEDB:
                        result.Append(sourceField);
                        string startDelimiter = string.Empty;
                        string endDelimiter = string.Empty;
                        GetOledbDelimiters(dataSource.FieldDelimiter, out startDelimiter, out endDelimiter);
                        result.Append(" as " + startDelimiter + column.ColumnName + endDelimiter);
                        break;
                    default:
                        result.Append(sourceField);
                        result.Append(" \"" + column.ColumnName + "\"");
                        break;
                }

            }

            return result.ToString();
        }

        /// <summary>
        /// Maps the OLEDB source's FieldDelimiter setting to a quote pair; any other value leaves
        /// both strings empty, so names go out unquoted.
        /// </summary>
        private static void GetOledbDelimiters(FieldDelimiter delimiter, out string startDelimiter, out string endDelimiter)
        {
            startDelimiter = string.Empty;
            endDelimiter = string.Empty;

            switch (delimiter)
            {
                case FieldDelimiter.SingleQuotes:
                    startDelimiter = "'";
                    endDelimiter = "'";
                    break;
                case FieldDelimiter.DoubleQuotes:
                    startDelimiter = "\"";
                    endDelimiter = "\"";
                    break;
                case FieldDelimiter.Brackets:
                    startDelimiter = "[";
                    endDelimiter = "]";
                    break;
            }
        }
    }
}
