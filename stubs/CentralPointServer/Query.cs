// Part of the central point server stand-in (see Program.cs): runs a QueryAggregateModel over the
// rows of a process as the server's SQL would: the process's where clause (its filter and the
// user's restriction), filter, group by with aggregations, distinct, order by, top. NULL takes part
// in no comparison. Columns come out as the group-by fields that are not selected, then the fields
// in order; a field above the user's display level is not served.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using BICoreModels;
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using Dratalia.DBProviders.Abstractions;
using Dratalia.Globals.Enums;
using Newtonsoft.Json;

namespace CentralPointServer
{
    internal static class Query
    {
        public static List<List<string>> Run(ProcessEntity process, List<Dictionary<string, string>> data, string where, int displayLevel, QueryAggregateModel model, out List<BISqlColumnMetaData> metaData)
        {
            bool Hidden(string key) => process.Fields.Any(f => Same(f.FieldKeyInScript, key) && f.VisibleLevel > displayLevel);
            IProcessField Field(string key) => process.Fields.FirstOrDefault(f => string.Equals(f.FieldKeyInScript, key, StringComparison.OrdinalIgnoreCase) && f.VisibleLevel <= displayLevel)
                ?? throw new InvalidOperationException($"Field '{key}' is not in process {process.ProcessId}.");
            string Value(Dictionary<string, string> row, string key) => row.TryGetValue(Field(key).FieldKey, out var v) ? v : null;

            var rows = Where(process, data, where).Where(row => model.RootFilterGroup == null || Matches(model.RootFilterGroup, key => Value(row, key))).ToList();

            var columns = model.GroupBy.Where(g => !model.Fields.Any(f => f.Aggregation == null && Same(f.FieldKeyInScript, g)))
                .Select(g => new QueryFieldModel(g, null)).Concat(model.Fields.Where(f => !Hidden(f.FieldKeyInScript))).ToList();
            List<(List<string> Values, List<Dictionary<string, string>> Source)> result;
            if (model.GroupBy.Count > 0 || model.Fields.Any(f => f.Aggregation != null))
            {
                var loose = columns.Concat(model.OrderBy.Select(o => new QueryFieldModel(o.FieldKeyInScript, o.Aggregation)))
                    .FirstOrDefault(c => c.Aggregation == null && !model.GroupBy.Any(g => Same(g, c.FieldKeyInScript)));
                if (loose != null)
                    throw new InvalidOperationException($"Field '{loose.FieldKeyInScript}' is neither aggregated nor in the group by.");
                // Without a group by, the aggregates make one row, even over no rows.
                var groups = model.GroupBy.Count == 0 ? new List<List<Dictionary<string, string>>> { rows }
                    : rows.GroupBy(row => Key(model.GroupBy.Select(g => Value(row, g)))).Select(g => g.ToList()).ToList();
                result = groups.Select(g => (columns.Select(c => c.Aggregation == null ? Value(g[0], c.FieldKeyInScript) : Aggregate(c.Aggregation, g.Select(row => Value(row, c.FieldKeyInScript)))).ToList(), g)).ToList();
            }
            else
            {
                result = rows.Select(row => (columns.Select(c => Value(row, c.FieldKeyInScript)).ToList(), new List<Dictionary<string, string>> { row })).ToList();
            }

            if (model.Distinct)
                result = result.GroupBy(r => Key(r.Values)).Select(g => g.First()).ToList();

            IOrderedEnumerable<(List<string> Values, List<Dictionary<string, string>> Source)> ordered = null;
            foreach (var order in model.OrderBy)
            {
                Func<(List<string> Values, List<Dictionary<string, string>> Source), string> key = r => order.Aggregation == null
                    ? Value(r.Source[0], order.FieldKeyInScript) : Aggregate(order.Aggregation, r.Source.Select(row => Value(row, order.FieldKeyInScript)));
                var descending = order.AscendingOrDescending == QueryOrderByDirection.Descending;
                ordered = ordered == null ? (descending ? result.OrderByDescending(key, Comparer) : result.OrderBy(key, Comparer))
                    : (descending ? ordered.ThenByDescending(key, Comparer) : ordered.ThenBy(key, Comparer));
            }
            var output = (ordered ?? (IEnumerable<(List<string> Values, List<Dictionary<string, string>> Source)>)result).Select(r => r.Values);
            if (model.Top.HasValue)
                output = output.Take(model.Top.Value);

            metaData = columns.Select((c, i) => MetaData(Field(c.FieldKeyInScript), c.Aggregation, i)).ToList();
            return output.ToList();
        }

        /// <summary>
        /// The rows that an SQL where clause over the process's fields ([S].[Year] or "S"."Year")
        /// lets through, evaluated as a DataTable expression with numbers as numbers.
        /// </summary>
        private static IEnumerable<Dictionary<string, string>> Where(ProcessEntity process, List<Dictionary<string, string>> rows, string where)
        {
            if (string.IsNullOrWhiteSpace(where))
                return rows;
            var table = new DataTable { Locale = CultureInfo.InvariantCulture };
            foreach (var field in process.Fields)
                table.Columns.Add(field.FieldKey, field.DataType == DrataliaDataTypes.NUMERIC || field.DataType == DrataliaDataTypes.INTEGER ? typeof(decimal) : typeof(string));
            foreach (var row in rows)
                table.Rows.Add(process.Fields.Select(f => row.TryGetValue(f.FieldKey, out var v) && v != null ? v : (object)DBNull.Value).ToArray());
            // The where clause is evaluated as a DataTable expression, not as SQL. The expression
            // syntax accepts LIKE wildcards only at the start or end of a pattern and has few of
            // SQL's functions. A clause that a database would run can therefore throw here.
            var passed = new HashSet<DataRow>(table.Select(Regex.Replace(where, @"[\[""](\w+)[\]""]\.[\[""](\w+)[\]""]", "[$1.$2]")));
            return rows.Where((row, i) => passed.Contains(table.Rows[i]));
        }

        private static bool Matches(QueryFilterModel filter, Func<string, string> value)
        {
            if (filter.Type == QueryFilterType.Group)
            {
                var children = filter.Children ?? new List<QueryFilterModel>();
                return children.Count == 0 || (filter.GroupType == QueryFilterGroupType.Or ? children.Any(c => Matches(c, value)) : children.All(c => Matches(c, value)));
            }

            var v = value(filter.FieldKeyInScript);
            var values = filter.Values ?? new List<string>();
            if (!Enum.TryParse(filter.Operator, true, out BaseQueryFilterOperationSimple operation))
                throw new InvalidOperationException($"Unknown filter operator '{filter.Operator}'.");
            if (operation == BaseQueryFilterOperationSimple.isNull || operation == BaseQueryFilterOperationSimple.isNotNull)
                return (v == null) == (operation == BaseQueryFilterOperationSimple.isNull);
            if (v == null)
                return false;
            switch (operation)
            {
                // Any text that parses as a number is compared as a number here, whatever the
                // field's type. SQL compares a character column as text, so over such a column
                // '10' sorts before '9' in SQL but after it here.
                case BaseQueryFilterOperationSimple.equal: return Comparer.Compare(v, values[0]) == 0;
                case BaseQueryFilterOperationSimple.not: return Comparer.Compare(v, values[0]) != 0;
                case BaseQueryFilterOperationSimple.like: return Like(v, values[0]);
                case BaseQueryFilterOperationSimple.notLike: return !Like(v, values[0]);
                case BaseQueryFilterOperationSimple.greaterThan: return Comparer.Compare(v, values[0]) > 0;
                case BaseQueryFilterOperationSimple.greaterEqual: return Comparer.Compare(v, values[0]) >= 0;
                case BaseQueryFilterOperationSimple.smallerThan: return Comparer.Compare(v, values[0]) < 0;
                case BaseQueryFilterOperationSimple.smallerEqual: return Comparer.Compare(v, values[0]) <= 0;
                case BaseQueryFilterOperationSimple.between: return Comparer.Compare(v, values[0]) >= 0 && Comparer.Compare(v, values[1]) <= 0;
                case BaseQueryFilterOperationSimple.notBetween: return !(Comparer.Compare(v, values[0]) >= 0 && Comparer.Compare(v, values[1]) <= 0);
                case BaseQueryFilterOperationSimple.inList: return values.Any(x => Comparer.Compare(v, x) == 0);
                default: return !values.Any(x => Comparer.Compare(v, x) == 0);
            }
        }

        /// <summary>SQL LIKE: % is any run of characters and _ one character, ignoring case.</summary>
        private static bool Like(string value, string pattern) =>
            Regex.IsMatch(value, "^" + Regex.Escape(pattern).Replace("%", ".*").Replace("_", ".") + "$", RegexOptions.IgnoreCase | RegexOptions.Singleline);

        private static string Aggregate(QueryAggregationModel aggregation, IEnumerable<string> values)
        {
            var present = values.Where(v => v != null);
            if (aggregation.IsDistinct)
                present = present.Distinct(new ValueEquality());
            var list = present.ToList();
            switch (aggregation.Aggregator?.ToLowerInvariant())
            {
                case "count": return list.Count.ToString(CultureInfo.InvariantCulture);
                case "sum": return list.Count == 0 ? null : list.Sum(Number).ToString(CultureInfo.InvariantCulture);
                case "avg": return list.Count == 0 ? null : list.Average(Number).ToString(CultureInfo.InvariantCulture);
                case "min": return list.OrderBy(v => v, Comparer).FirstOrDefault();
                case "max": return list.OrderBy(v => v, Comparer).LastOrDefault();
                default: throw new InvalidOperationException($"Unknown aggregation '{aggregation.Aggregator}'.");
            }
        }

        private static decimal Number(string value) => TryNumber(value, out var number) ? number
            : throw new InvalidOperationException($"'{value}' is not a number.");

        private static bool TryNumber(string value, out decimal number) =>
            decimal.TryParse(value, NumberStyles.Float, CultureInfo.InvariantCulture, out number);

        private static bool Same(string a, string b) => string.Equals(a, b, StringComparison.OrdinalIgnoreCase);

        private static string Key(IEnumerable<string> values) =>
            JsonConvert.SerializeObject(values.Select(v => v != null && TryNumber(v, out var n) ? n.ToString(CultureInfo.InvariantCulture) : v?.ToUpperInvariant()));

        /// <summary>Numbers compare as numbers, other text ignoring case; NULL sorts first.</summary>
        private static readonly IComparer<string> Comparer = Comparer<string>.Create((a, b) =>
            a == null || b == null ? (a == null ? (b == null ? 0 : -1) : 1)
            : TryNumber(a, out var x) && TryNumber(b, out var y) ? x.CompareTo(y)
            : string.Compare(a, b, StringComparison.OrdinalIgnoreCase));

        private sealed class ValueEquality : IEqualityComparer<string>
        {
            public bool Equals(string a, string b) => Comparer.Compare(a, b) == 0;
            public int GetHashCode(string value) => Key(new[] { value }).GetHashCode();
        }

        private static BISqlColumnMetaData MetaData(IProcessField field, QueryAggregationModel aggregation, int ordinal)
        {
            var aggregator = aggregation?.Aggregator?.ToLowerInvariant();
            var type = aggregator == "count" ? DrataliaDataTypes.INTEGER : aggregator == "sum" || aggregator == "avg" ? DrataliaDataTypes.NUMERIC : field.DataType;
            var (jsType, dbType, precision, scale) =
                type == DrataliaDataTypes.NUMERIC ? (JavaScriptType.Number, DbType.Decimal, 18, 2)
                : type == DrataliaDataTypes.INTEGER ? (JavaScriptType.Integer, DbType.Int32, 10, 0)
                : type == DrataliaDataTypes.DATE ? (JavaScriptType.Date, DbType.Date, 0, 0)
                : type == DrataliaDataTypes.DATETIME ? (JavaScriptType.DateTime, DbType.DateTime, 0, 0)
                : type == DrataliaDataTypes.BOOLEAN ? (JavaScriptType.Boolean, DbType.Boolean, 0, 0)
                : (JavaScriptType.String, DbType.String, 0, 0);
            return new BISqlColumnMetaData
            {
                // The add-in finds its column by ClassName__FieldKeyInScript; the class is the table alias.
                ColumnName = field.TableAlias + "__" + field.FieldKeyInScript,
                ColumnOrdinal = ordinal,
                DataType = type.ToString(),
                JSType = jsType,
                SystemDBType = dbType,
                Precision = precision,
                Scale = scale,
                IsNullable = true,
                IsUsable = true,
                BaseTableName = field.TableName,
            };
        }
    }
}
