/*
 * Builds T-SQL text fragments from composable statement objects and keeps index bookkeeping for
 * the list of select columns that feeds them. StatementEntity pairs each column's field and SQL
 * summaries with a category, and its static helpers filter that list and turn positions in the
 * full list into positions in the filtered list. The SqlStatementEntity subclasses each render one
 * clause (FROM, joins, PIVOT, TABLESAMPLE, COMPUTE) by reading their child items from the base
 * class through Get, Add, OrderedItems or OrderedSatement when Statement is read. Child clauses
 * such as the joined table, pivot clause, table sample, aggregate and BY part are created on first
 * access through their properties. Every Statement setter shown discards its value, so output is
 * always rebuilt from the items.
 */
using System;
using System.Linq;
using System.Collections.Generic;
using System.Linq.Expressions;
using System.Text;
using System.ComponentModel.DataAnnotations;
using System.Security.Principal;
using BICoreModels.Interfaces;
using System.Collections;

namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// One select column with its field and SQL summaries, its category and its type group; the
    /// static members work on ordered lists of these, where categories decide which entries count
    /// for output and for index positions.
    /// </summary>
    public class StatementEntity
    {
        public IProcessField ProcessField { get; set; }

        public string FieldSummary { get; set; } = String.Empty;

        public string SelectSummary { get; set; } = String.Empty;

        public StatementEntityFieldCategory EntityFieldCategory { get; set; }

        public int OrderId { get; set; }

        public DataFieldTypeGroup EntityFieldTypeGroup { get; set; }

        /// <summary>
        /// OrderId is not set here and keeps its default of zero.
        /// </summary>
        public StatementEntity(string selectSummary, string fieldSummary, IProcessField processField
            , StatementEntityFieldCategory entityFieldCategory, DataFieldTypeGroup entityFieldTypeGroup)
        {
            FieldSummary = fieldSummary;
            SelectSummary = selectSummary;
            ProcessField = processField;
            EntityFieldCategory = entityFieldCategory;
            EntityFieldTypeGroup = entityFieldTypeGroup;
        }

        /// <summary>
        /// Joins the FieldSummary of the kept entries with the "|@|" separator. Unless isLastLevel
        /// is true, NonMeasureWithoutSubTotalColumn entries are dropped first; ForAggregate drops
        /// them even at the last level, and ForPivotTotal also drops Pivot entries. OnAvgDependent
        /// entries are kept only when withAvgDependents is true. An empty result list yields an
        /// empty string.
        /// </summary>
        public static string Build(IEnumerable<StatementEntity> statementEntityList, bool withAvgDependents, bool isLastLevel = false
            , SqlGenerationType sqlGenType = SqlGenerationType.Default)
        {
            var tempStatementEntityList = isLastLevel ? statementEntityList : GetExcludeNonMeasureWithoutSubtotalStatementEntityList(statementEntityList);
            if (sqlGenType == SqlGenerationType.ForAggregate)
            {
                // For ForAggregate this filter repeats the one above when isLastLevel is false, so
                // it only changes the result at the last level.
                tempStatementEntityList = GetExcludeNonMeasureWithoutSubtotalStatementEntityList(tempStatementEntityList);
            }
            else if (sqlGenType == SqlGenerationType.ForPivotTotal)
            {
                tempStatementEntityList = GetExcludeNonMeasureWithoutSubtotalAndPivotStatementEntityList(tempStatementEntityList);
            }
            if (withAvgDependents)
            {
                return String.Join("|@|", tempStatementEntityList.Select(o => o.FieldSummary));
            }
            else
            {
                return String.Join("|@|", tempStatementEntityList.Where(t => t.EntityFieldCategory != StatementEntityFieldCategory.OnAvgDependent).Select(o => o.FieldSummary));
            }
        }

        /// <summary>
        /// Returns positions, within the list without NonMeasureWithoutSubTotalColumn entries, of
        /// the calculation and average dependents. Example: categories
        /// [NonMeasureWithoutSubTotalColumn, A, OnCalculationDependent, OnAvgDependent] filter to
        /// [A, CalcDep, AvgDep], giving 1 and 2.
        /// </summary>
        public static IEnumerable<int> GetDependendFieldIndexList(IEnumerable<StatementEntity> statementEntityList)
        {
            var rangeList = GetExcludeNonMeasureWithoutSubtotalStatementEntityList(statementEntityList)
                .Select((x, i) => new { status = x.EntityFieldCategory, index = i })
                .Where(t => t.status == StatementEntityFieldCategory.OnCalculationDependent || t.status == StatementEntityFieldCategory.OnAvgDependent)
                .Select(x => x.index);

            // ToList materialises the indices so later enumeration does not re-run the query over
            // the source list.
            return rangeList.ToList();
        }

        /// <summary>
        /// Same selection as GetDependendFieldIndexList, but the positions are taken in the
        /// unfiltered list, so for the example there the result is 2 and 3.
        /// </summary>
        public static IEnumerable<int> GetDependendFieldAggregateIndexList(IEnumerable<StatementEntity> statementEntityList)
        {
            var rangeList = statementEntityList
                .Select((x, i) => new { status = x.EntityFieldCategory, index = i })
                .Where(t => t.status == StatementEntityFieldCategory.OnCalculationDependent || t.status == StatementEntityFieldCategory.OnAvgDependent)
                .Select(x => x.index);

            return rangeList.ToList();
        }

        /// <summary>
        /// Returns positions of calculation dependents in the filtered list, each moved left by the
        /// total number of average dependents in that list. Example: filtered [X, AvgDep, CalcDep]
        /// gives index 2, one average dependent, result 1. The shift is applied to every index
        /// whatever the positions of the average dependents.
        /// </summary>
        public static IEnumerable<int> GetDependendMetaFieldIndexList(IEnumerable<StatementEntity> statementEntityList)
        {
            var tempStatementEntityList = GetExcludeNonMeasureWithoutSubtotalStatementEntityList(statementEntityList);
            int onAvgDependentsCount = tempStatementEntityList.Count(t => t.EntityFieldCategory == StatementEntityFieldCategory.OnAvgDependent);
            var rangeList = tempStatementEntityList
                .Select((x, i) => new { status = x.EntityFieldCategory, index = i })
                .Where(t => t.status == StatementEntityFieldCategory.OnCalculationDependent)
                .Select(x => x.index);

            var rangeIntList = rangeList.ToList();
            if (onAvgDependentsCount > 0)
            {
                rangeIntList = rangeIntList.Select(t => t - onAvgDependentsCount).ToList();
            }

            return rangeIntList;
        }

        /// <summary>
        /// Finds the field by FieldKey in the full list and returns its position in the list
        /// without NonMeasureWithoutSubTotalColumn entries. The argument must really be a
        /// List&lt;StatementEntity&gt;, or the cast throws InvalidCastException. Example: [NMW, A,
        /// NMW, B] with B's key gives 3, minus the two NMW entries before it, so 1, which is B's
        /// position in [A, B]. When no key matches, FindIndex gives -1, the count below is 0, and
        /// -1 is returned.
        /// </summary>
        public static int GetIndexInList(IEnumerable<StatementEntity> statementEntityList, string fieldKey)
        {
            int index = ((List<StatementEntity>)statementEntityList).FindIndex(t => t.ProcessField.FieldKey == fieldKey);
            var cnt = GetNonMeasureWithoutSubtotalByFieldIndex(statementEntityList, index);
            if (cnt > 0)
            {
                index = index - cnt;
            }
            return index;
        }

        /// <summary>
        /// Counts NonMeasureWithoutSubTotalColumn entries strictly before fieldIndex, over the
        /// range [0, fieldIndex). Indices of 0 or below give 0; an index past the list's count
        /// makes GetRange throw. The argument must be a List&lt;StatementEntity&gt;.
        /// </summary>
        public static int GetNonMeasureWithoutSubtotalByFieldIndex(IEnumerable<StatementEntity> statementEntityList, int fieldIndex)
        {
            int cnt = 0;
            if (fieldIndex >= 1)
            {
                cnt = ((List<StatementEntity>)statementEntityList).GetRange(0, fieldIndex).Count(t => t.EntityFieldCategory == StatementEntityFieldCategory.NonMeasureWithoutSubTotalColumn);
            }
            return cnt;
        }

        /// <summary>
        /// First position of the category in the full, unfiltered list, or -1 if none; the argument
        /// must be a List&lt;StatementEntity&gt;.
        /// </summary>
        public static int GetIndexInListByCategory(IEnumerable<StatementEntity> statementEntityList, StatementEntityFieldCategory category)
        {
            return ((List<StatementEntity>)statementEntityList).FindIndex(t => t.EntityFieldCategory == category);
        }

        /// <summary>
        /// Filtering is deferred: the Where runs each time the result is enumerated, so later
        /// changes to the source list show up.
        /// </summary>
        public static IEnumerable<StatementEntity> GetExcludeNonMeasureWithoutSubtotalStatementEntityList(IEnumerable<StatementEntity> statementEntityList)
        {
            return statementEntityList.Where(t => t.EntityFieldCategory != StatementEntityFieldCategory.NonMeasureWithoutSubTotalColumn);
        }

        /// <summary>
        /// Used by Build for pivot totals, where pivot columns are left out as well.
        /// </summary>
        public static IEnumerable<StatementEntity> GetExcludeNonMeasureWithoutSubtotalAndPivotStatementEntityList(IEnumerable<StatementEntity> statementEntityList)
        {
            return statementEntityList.Where(t => t.EntityFieldCategory != StatementEntityFieldCategory.NonMeasureWithoutSubTotalColumn
                                && t.EntityFieldCategory != StatementEntityFieldCategory.Pivot);
        }

        /// <summary>
        /// fieldIndex is a position in the filtered list, as produced by GetIndexInList. ElementAt
        /// throws ArgumentOutOfRangeException when the index is outside that list; the null check
        /// only covers a null entry stored in it.
        /// </summary>
        public static IProcessField GetFieldByIndex(IEnumerable<StatementEntity> statementEntityList, int fieldIndex)
        {
            var processField = GetExcludeNonMeasureWithoutSubtotalStatementEntityList(statementEntityList).ElementAt(fieldIndex);
            if (processField != null)
            {
                return processField.ProcessField;
            }
            return null;
        }

        /// <summary>
        /// True when any entry, filtered or not, has one of the four categories that
        /// IsCalculatedField accepts.
        /// </summary>
        public static bool HasCalculatedField(IEnumerable<StatementEntity> statementEntityList)
        {
            return statementEntityList.Any(t => IsCalculatedField(t.EntityFieldCategory));
        }

        public static bool IsCalculatedField(StatementEntityFieldCategory category)
        {
            return category == StatementEntityFieldCategory.OnCalculate
                        || category == StatementEntityFieldCategory.OnClientDimensionCalculate
                        || category == StatementEntityFieldCategory.OnClientMeasureCalculate
                        || category == StatementEntityFieldCategory.OnClientPivotCalculate;
        }
    }

    /// <summary>
    /// Renders the FROM clause from the base class's ordered items, with a line break before the
    /// keyword.
    /// </summary>
    public class FromStatementEntity : SqlStatementEntity, IFROM
    {
        public override string Statement
        {
            get
            {
                StringBuilder textTemp = new StringBuilder();
                // When the items render to nothing, the clause is left out altogether and an empty
                // string comes back.
                string content = GetStatement(this.OrderedItems);
                if (!string.IsNullOrEmpty(content))
                {
                    textTemp.AppendLine();
                    textTemp.Append("FROM ");
                    textTemp.Append(content);
                }

                return textTemp.ToString();
            }

            set
            {
            }
        }

        /// <summary>
        /// Returns a fresh table source; this method does not add it to this clause's items, so the
        /// caller has to do that for it to appear in the output.
        /// </summary>
        public ITable_source CreateTable_source()
        {
            return new TableSourceEntity();
        }
    }

    /// <summary>
    /// Collects join fragments as text items and renders each one on a new line, in the order the
    /// base class supplies them.
    /// </summary>
    public class JoinedTableEntity : SqlStatementEntity, IJoined_Table
    {
        public override string Statement
        {
            get
            {
                StringBuilder textTemp = new StringBuilder();
                foreach (var part in this.OrderedItems)
                {
                    textTemp.AppendLine();
                    textTemp.Append(part.Statement);
                }

                return textTemp.ToString();
            }
            set
            {
            }
        }

        /// <summary>
        /// Emits "&lt;join&gt; JOIN &lt;table&gt; ON &lt;condition&gt;", for example "LEFT OUTER
        /// JOIN t ON a = b". If the table or the condition is null or empty, nothing is added and
        /// no error is raised.
        /// </summary>
        public void JOIN(JOIN_TYPE join, string table_source, string search_condition)
        {
            var joinText = GetJoin(join);
            if (!string.IsNullOrEmpty(table_source)
                && !string.IsNullOrEmpty(search_condition))
            {
                var text = new ItemTextEntity(string.Format("{0} JOIN {1} ON {2}", joinText, table_source, search_condition));
                base.Add<ItemTextEntity>(text);
            }
        }

        /// <summary>
        /// Same as the overload above, with the JOIN_HINT member name placed between the join type
        /// and JOIN.
        /// </summary>
        public void JOIN(JOIN_TYPE join, JOIN_HINT join_hint, string table_source, string search_condition)
        {
            var joinText = string.Format("{0} {1}", GetJoin(join), join_hint.ToString());
            if (!string.IsNullOrEmpty(table_source)
                && !string.IsNullOrEmpty(search_condition))
            {
                var text = new ItemTextEntity(string.Format("{0} JOIN {1} ON {2}", joinText, table_source, search_condition));
                base.Add<ItemTextEntity>(text);
            }
        }

        /// <summary>
        /// Emits "CROSS JOIN &lt;table&gt;"; an empty table name adds nothing.
        /// </summary>
        public void CrossJoin(string table_source)
        {
            if (!string.IsNullOrEmpty(table_source))
            {
                var text = new ItemTextEntity(string.Format("CROSS JOIN {0}", table_source));
                base.Add<ItemTextEntity>(text);
            }
        }

        /// <summary>
        /// The CROSS_OUTER member name is placed before APPLY as it stands.
        /// </summary>
        public void ApplyJoin(CROSS_OUTER join, string right_table_source)
        {
            if (!string.IsNullOrEmpty(right_table_source))
            {
                var text = new ItemTextEntity(string.Format("{0} APPLY {1}", join.ToString(), right_table_source));
                base.Add<ItemTextEntity>(text);
            }
        }

        /// <summary>
        /// Joins a subquery: the SELECT's Statement is wrapped in parentheses and followed by the
        /// alias. A null SELECT, empty SELECT text, empty alias or empty condition makes the call
        /// add nothing.
        /// </summary>
        public void JOIN(JOIN_TYPE join, ISELECT table_source, string table_alias, string search_condition)
        {
            var joinText = GetJoin(join);
            if (table_source != null
                && !string.IsNullOrEmpty(table_source.Statement)
                && !string.IsNullOrEmpty(table_alias)
                && !string.IsNullOrEmpty(search_condition))
            {
                var text = new ItemTextEntity(string.Format("{0} JOIN ({1})AS {2} ON {3}", joinText, table_source.Statement, table_alias, search_condition));
                base.Add<ItemTextEntity>(text);
            }
        }

        /// <summary>
        /// Hinted form of the subquery join; its format string puts a space before AS.
        /// </summary>
        public void JOIN(JOIN_TYPE join, JOIN_HINT join_hint, ISELECT table_source, string table_alias, string search_condition)
        {
            var joinText = string.Format("{0} {1}", GetJoin(join), join_hint.ToString());
            if (table_source != null
                && !string.IsNullOrEmpty(table_source.Statement)
                && !string.IsNullOrEmpty(table_alias)
                && !string.IsNullOrEmpty(search_condition))
            {
                var text = new ItemTextEntity(string.Format("{0} JOIN ({1}) AS {2} ON {3}", joinText, table_source.Statement, table_alias, search_condition));
                base.Add<ItemTextEntity>(text);
            }
        }

        /// <summary>
        /// A subquery cross join also needs the SELECT text and an alias, or nothing is added.
        /// </summary>
        public void CrossJoin(ISELECT table_source, string table_alias)
        {
            if (table_source != null
                && !string.IsNullOrEmpty(table_source.Statement)
                && !string.IsNullOrEmpty(table_alias))
            {
                var text = new ItemTextEntity(string.Format("CROSS JOIN ({0}) AS {1}", table_source.Statement, table_alias));
                base.Add<ItemTextEntity>(text);
            }
        }

        /// <summary>
        /// APPLY over a subquery; a null or empty SELECT or an empty alias makes the call add
        /// nothing.
        /// </summary>
        public void ApplyJoin(CROSS_OUTER join, ISELECT right_table_source, string table_alias)
        {
            if (right_table_source != null
                && !string.IsNullOrEmpty(right_table_source.Statement)
                && !string.IsNullOrEmpty(table_alias))
            {
                var text = new ItemTextEntity(string.Format("{0} APPLY ({1}) AS {2}", join.ToString(), right_table_source.Statement, table_alias));
                base.Add<ItemTextEntity>(text);
            }
        }

        #region PRIVATE METHOD

        /// <summary>
        /// Turns the join enum into SQL words. The three outer joins get text with a space, such as
        /// "FULL OUTER", and any other member is emitted by its name as it stands.
        /// </summary>
        private string GetJoin(JOIN_TYPE join)
        {
            var joinText = string.Empty;
            switch (join)
            {
                case JOIN_TYPE.FULL_OUTER:
                    joinText = "FULL OUTER";
                    break;
                case JOIN_TYPE.LEFT_OUTER:
                    joinText = "LEFT OUTER";
                    break;
                case JOIN_TYPE.RIGHT_OUTER:
                    joinText = "RIGHT OUTER";
                    break;
                default:
                    joinText = join.ToString();
                    break;
            }

            return joinText;
        }

        #endregion
    }

    /// <summary>
    /// Holds the parts of a PIVOT clause and formats them into text when Statement is read.
    /// </summary>
    public class PivotClauseEntity : SqlStatementEntity, IPivot_clause
    {
        protected string Table_source { get; set; } = String.Empty;
        public string Aggregate_function { get; set; } = String.Empty;
        public string Value_column { get; set; } = String.Empty;
        public string Pivot_column { get; set; } = String.Empty;

        public string[] Column_list { get; set; }

        /// <summary>
        /// Reading Statement rebuilds the text first. If the parts are incomplete, the text from an
        /// earlier build, or the initial empty string, is returned.
        /// </summary>
        public override string Statement
        {
            get
            {
                FillTable_source();

                return Table_source;
            }

            set
            {
            }
        }

        /// <summary>
        /// All four parts are stored together only when each is non-empty and at least one column
        /// is given. Otherwise the call is ignored and earlier values remain.
        /// </summary>
        public void Set(string aggregate_function, string value_column, string pivot_column, params string[] column_list)
        {
            if (!string.IsNullOrEmpty(aggregate_function)
                && !string.IsNullOrEmpty(value_column)
                && !string.IsNullOrEmpty(pivot_column)
                && column_list != null
                && column_list.Length > 0)
            {
                Aggregate_function = aggregate_function;
                Value_column = value_column;
                Pivot_column = pivot_column;
                Column_list = column_list;
            }
        }

        #region PRIVATE METHOD

        /// <summary>
        /// Example: SUM, Amount, Region and columns [North], [South] give "(SUM ( Amount ) FOR
        /// Region IN ( [North],[South] ))".
        /// </summary>
        private void FillTable_source()
        {
            if (!string.IsNullOrEmpty(Aggregate_function)
                && !string.IsNullOrEmpty(Value_column)
                && !string.IsNullOrEmpty(Pivot_column)
                && Column_list != null
                && Column_list.Length > 0)
            {
                StringBuilder sbColumns = new StringBuilder();
                foreach (var c in Column_list)
                {
                    sbColumns.Append(c);
                    sbColumns.Append(',');
                }
                // Removes the trailing comma; the length check above ensures at least one comma
                // was appended.
                sbColumns.Remove(sbColumns.Length - 1, 1);

                Table_source = string.Format("({0} ( {1} ) FOR {2} IN ( {3} ))", Aggregate_function, Value_column, Pivot_column, sbColumns.ToString());
            }
        }

        #endregion
    }

    /// <summary>
    /// Renders "&lt;source&gt; PIVOT &lt;clause&gt; &lt;alias&gt;" followed by the text of the base
    /// class's ordered items.
    /// </summary>
    public class PivotedTableEntity : SqlStatementEntity, IPivoted_table
    {
        public string Table_source { get; set; } = String.Empty;
        public string Table_alias { get; set; } = String.Empty;

        /// <summary>
        /// The getter creates an empty PivotClauseEntity and adds it the first time no pivot clause
        /// is found, so reading the property is enough to register one.
        /// </summary>
        public IPivot_clause Pivot_clause
        {
            get
            {
                IPivot_clause result = Get<IPivot_clause>();
                if (result == null)
                {
                    result = new PivotClauseEntity();
                    base.Add<IPivot_clause>(result, false);
                }
                return result;
            }
            set
            {
                base.Add<IPivot_clause>(value, false);
            }
        }

        public override string Statement
        {
            get
            {
                StringBuilder textTemp = new StringBuilder();
                // The pivot part is written only when both the source and the clause text are
                // non-empty. The ordered-item text is appended in every case.
                if (!string.IsNullOrEmpty(Table_source) && !string.IsNullOrEmpty(Pivot_clause.Statement))
                {
                    textTemp.AppendFormat("{0} PIVOT {1} {2}", Table_source
                        , Pivot_clause.Statement
                        , Table_alias);
                }
                textTemp.Append(OrderedSatement);

                return textTemp.ToString();
            }

            set
            {
            }
        }
    }

    /// <summary>
    /// Collects TABLESAMPLE fragments, each wrapped in its own item, and renders them through the
    /// base class's ordered text.
    /// </summary>
    public class TableSampleEntity : SqlStatementEntity, ITableSample
    {
        public override string Statement
        {
            get
            {
                StringBuilder textTemp = new StringBuilder();
                textTemp.Append(OrderedSatement);

                return textTemp.ToString();
            }

            set
            {
            }
        }

        /// <summary>
        /// The SYSTEM argument only selects the overload that writes the SYSTEM keyword; its value
        /// is not used. With 10 and 5 this gives "TABLESAMPLE SYSTEM (10 &lt;pr&gt;) REPEATABLE
        /// (5)", where &lt;pr&gt; is the PERCENT_ROWS member name.
        /// </summary>
        public void Add(SYSTEM system, int sample_number, PERCENT_ROWS pr, int repeat_seed)
        {
            var text = string.Format("TABLESAMPLE SYSTEM ({0} {1}) REPEATABLE ({2})", sample_number.ToString(), pr.ToString(), repeat_seed.ToString());
            var item = new ItemStatementEntity();
            item.Add(text);

            base.Add<ItemStatementEntity>(item);
        }

        /// <summary>
        /// Same as the overload above without the SYSTEM keyword. Each call adds one more item, so
        /// repeated calls render several TABLESAMPLE fragments.
        /// </summary>
        public void Add(int sample_number, PERCENT_ROWS pr, int repeat_seed)
        {
            var text = string.Format("TABLESAMPLE ({0} {1}) REPEATABLE ({2})", sample_number.ToString(), pr.ToString(), repeat_seed.ToString());
            var item = new ItemStatementEntity();
            item.Add(text);

            base.Add<ItemStatementEntity>(item);
        }

        /// <summary>
        /// Sample without a REPEATABLE seed.
        /// </summary>
        public void Add(SYSTEM system, int sample_number, PERCENT_ROWS pr)
        {
            var text = string.Format("TABLESAMPLE SYSTEM ({0} {1})", sample_number.ToString(), pr.ToString());
            var item = new ItemStatementEntity();
            item.Add(text);

            base.Add<ItemStatementEntity>(item);
        }

        public void Add(int sample_number, PERCENT_ROWS pr)
        {
            var text = string.Format("TABLESAMPLE ({0} {1})", sample_number.ToString(), pr.ToString());
            var item = new ItemStatementEntity();
            item.Add(text);

            base.Add<ItemStatementEntity>(item);
        }
    }

    /// <summary>
    /// A single table source entry: tables, views or derived tables with optional alias, sample and
    /// hints, plus joins that go to a joined-table child created on first use.
    /// </summary>
    public class TableSourceEntity : SqlStatementEntity, ITable_source
    {
        /// <summary>
        /// Created on first read when none exists. The setter adds the value to the base items with
        /// the false flag, as the pivot clause does.
        /// </summary>
        protected ITableSample TableSample
        {
            get
            {
                ITableSample result = Get<ITableSample>();
                if (result == null)
                {
                    result = new TableSampleEntity();
                    TableSample = result;
                }
                return result;
            }
            set
            {
                base.Add<ITableSample>(value, false);
            }
        }

        /// <summary>
        /// Created and added on first read, so the first JOIN call made through this entity
        /// registers the joined table among its items.
        /// </summary>
        protected IJoined_Table Joined_table
        {
            get
            {
                IJoined_Table result = Get<IJoined_Table>();
                if (result == null)
                {
                    result = new JoinedTableEntity();
                    base.Add<IJoined_Table>(result);
                }
                return result;
            }
        }

        public IPivoted_table Pivoted_table
        {
            get
            {
                IPivoted_table result = Get<IPivoted_table>();
                if (result == null)
                {
                    result = new PivotedTableEntity();
                    base.Add<IPivoted_table>(result);
                }
                return result;
            }
            set
            {
                base.Add<IPivoted_table>(value);
            }
        }

        public override string Statement
        {
            get
            {
                StringBuilder textTemp = new StringBuilder();
                textTemp.Append(OrderedSatement);

                return textTemp.ToString();
            }

            set
            {
            }
        }

        /// <summary>
        /// Example: ("dbo.Sales", "NOLOCK", "INDEX(ix)") gives "dbo.Sales WITH (NOLOCK,INDEX(ix))".
        /// An empty table name adds nothing, and a null or empty hint list leaves out the WITH
        /// part.
        /// </summary>
        public void Add(string table_or_view_name, params string[] table_hintList)
        {
            if (!string.IsNullOrEmpty(table_or_view_name))
            {
                var text = string.Format("{0}", table_or_view_name);
                if (table_hintList != null && table_hintList.Length > 0)
                {
                    StringBuilder sbTableHint = new StringBuilder();
                    foreach (var p in table_hintList)
                    {
                        sbTableHint.Append(p);
                        sbTableHint.Append(',');
                    }
                    sbTableHint.Remove(sbTableHint.Length - 1, 1);
                    text = string.Format("{0} WITH ({1})", text, sbTableHint.ToString());
                }
                var item = new ItemTextEntity(text);

                base.Add<ItemTextEntity>(item);
            }
        }

        /// <summary>
        /// Adds " AS &lt;alias&gt;" only when an alias is given, for example "dbo.Sales AS s WITH
        /// (NOLOCK)".
        /// </summary>
        public void Add(string table_or_view_name, string table_alias, params string[] table_hintList)
        {
            if (!string.IsNullOrEmpty(table_or_view_name))
            {
                var text = string.Format("{0}{1}", table_or_view_name, !string.IsNullOrEmpty(table_alias) ? " AS " + table_alias : string.Empty);
                if (table_hintList != null && table_hintList.Length > 0)
                {
                    StringBuilder sbTableHint = new StringBuilder();
                    foreach (var p in table_hintList)
                    {
                        sbTableHint.Append(p);
                        sbTableHint.Append(',');
                    }
                    sbTableHint.Remove(sbTableHint.Length - 1, 1);
                    text = string.Format("{0} WITH ({1})", text, sbTableHint.ToString());
                }
                var item = new ItemTextEntity(text);

                base.Add<ItemTextEntity>(item);
            }
        }

        /// <summary>
        /// The SELECT text goes in as it stands, without parentheses added here. Column aliases
        /// follow in parentheses, for example "&lt;select&gt; AS d (a,b)".
        /// </summary>
        public void Add(ISELECT derived_table, string table_alias, params string[] column_aliasList)
        {
            if (derived_table != null && !string.IsNullOrEmpty(derived_table.Statement))
            {
                var text = string.Format("{0}{1}", derived_table.Statement, !string.IsNullOrEmpty(table_alias) ? " AS " + table_alias : string.Empty);
                if (column_aliasList != null && column_aliasList.Length > 0)
                {
                    StringBuilder sbTableHint = new StringBuilder();
                    foreach (var p in column_aliasList)
                    {
                        sbTableHint.Append(p);
                        sbTableHint.Append(',');
                    }
                    sbTableHint.Remove(sbTableHint.Length - 1, 1);
                    text = string.Format("{0} ({1})", text, sbTableHint.ToString());
                }
                var item = new ItemTextEntity(text);

                base.Add<ItemTextEntity>(item);
            }
        }

        /// <summary>
        /// The sample is stored before the name is checked, so it is registered even when nothing
        /// else is added. When a name is given, tablesample_clause must not be null, because its
        /// Statement is read to build the text.
        /// </summary>
        public void Add(string table_or_view_name, string table_alias, ITableSample tablesample_clause, params string[] table_hintList)
        {
            TableSample = tablesample_clause;
            if (!string.IsNullOrEmpty(table_or_view_name))
            {
                // The sample text is copied into this entry at call time, so later changes to the
                // sample object do not alter this entry's text.
                var text = string.Format("{0}{1}{2}"
                    , table_or_view_name
                    , !string.IsNullOrEmpty(table_alias) ? " AS " + table_alias : string.Empty
                    , !string.IsNullOrEmpty(tablesample_clause.Statement) ? " " + tablesample_clause.Statement : string.Empty);
                if (table_hintList != null && table_hintList.Length > 0)
                {
                    StringBuilder sbTableHint = new StringBuilder();
                    foreach (var p in table_hintList)
                    {
                        sbTableHint.Append(p);
                        sbTableHint.Append(',');
                    }
                    sbTableHint.Remove(sbTableHint.Length - 1, 1);
                    text = string.Format("{0} WITH ({1})", text, sbTableHint.ToString());
                }
                var item = new ItemTextEntity(text);

                base.Add<ItemTextEntity>(item);
            }
        }

        /// <summary>
        /// Same as the overload above, but the sample comes as ready-made text and is not stored as
        /// the TableSample child.
        /// </summary>
        public void Add(string table_or_view_name, string table_alias, string tablesample_clause, params string[] table_hintList)
        {
            if (!string.IsNullOrEmpty(table_or_view_name))
            {
                var text = string.Format("{0}{1}{2}"
                    , table_or_view_name
                    , !string.IsNullOrEmpty(table_alias) ? " AS " + table_alias : string.Empty
                    , !string.IsNullOrEmpty(tablesample_clause) ? " " + tablesample_clause : string.Empty);
                if (table_hintList != null && table_hintList.Length > 0)
                {
                    StringBuilder sbTableHint = new StringBuilder();
                    foreach (var p in table_hintList)
                    {
                        sbTableHint.Append(p);
                        sbTableHint.Append(',');
                    }
                    sbTableHint.Remove(sbTableHint.Length - 1, 1);
                    text = string.Format("{0} WITH ({1})", text, sbTableHint.ToString());
                }
                var item = new ItemTextEntity(text);

                base.Add<ItemTextEntity>(item);
            }
        }

        /// <summary>
        /// The JOIN and APPLY overloads all pass straight to the joined-table child, which is
        /// created on first use.
        /// </summary>
        public void JOIN(JOIN_TYPE join, JOIN_HINT join_hint, ISELECT table_source, string table_alias, string search_condition)
        {
            Joined_table.JOIN(join, join_hint, table_source, table_alias, search_condition);
        }

        public void JOIN(JOIN_TYPE join, ISELECT table_source, string table_alias, string search_condition)
        {
            Joined_table.JOIN(join, table_source, table_alias, search_condition);
        }

        public void JOIN(JOIN_TYPE join, JOIN_HINT join_hint, string table_source, string search_condition)
        {
            Joined_table.JOIN(join, join_hint, table_source, search_condition);
        }

        public void JOIN(JOIN_TYPE join, string table_source, string search_condition)
        {
            Joined_table.JOIN(join, table_source, search_condition);
        }

        public void ApplyJoin(CROSS_OUTER join, ISELECT right_table_source, string table_alias)
        {
            Joined_table.ApplyJoin(join, right_table_source, table_alias);
        }

        public void ApplyJoin(CROSS_OUTER join, string right_table_source)
        {
            Joined_table.ApplyJoin(join, right_table_source);
        }

        public void CrossJoin(ISELECT table_source, string table_alias)
        {
            Joined_table.CrossJoin(table_source, table_alias);
        }

        public void CrossJoin(string table_source)
        {
            Joined_table.CrossJoin(table_source);
        }

        /// <summary>
        /// Returns the stored sample, or a new one created by the getter and registered when none
        /// exists yet.
        /// </summary>
        public ITableSample CreateTableSample()
        {
            return TableSample;
        }
    }

    /// <summary>
    /// A generic item whose text is the base class's GetContent over its ordered items.
    /// </summary>
    public class ItemStatementEntity : SqlStatementEntity, IItem
    {
        public override string Statement
        {
            get
            {
                return GetContent(this.OrderedItems);
            }
            set
            {
            }
        }
    }

    /// <summary>
    /// A leaf item whose Statement is plain text fixed at construction; unlike the other entities,
    /// its setter stores the value.
    /// </summary>
    public class ItemTextEntity : SqlStatementEntity
    {
        public string Prefix { get; set; } = String.Empty;

        public ItemTextEntity(string text)
        {
            Statement = text;
        }

        public override string Statement
        {
            get;
            set;
        }
    }

    /// <summary>
    /// The aggregate list of a COMPUTE clause; the text starts with a space when there are items
    /// and is empty otherwise.
    /// </summary>
    public class AggregateStatementEntity : SqlStatementEntity, IAggregate
    {
        public override string Statement
        {
            get
            {
                var textTemp = new StringBuilder();
                List<IStatement> items = this.OrderedItems;
                if (items != null && items.Count > 0)
                {
                    textTemp.Append(' ');
                    textTemp.Append(this.GetStatement(items));
                }
                return textTemp.ToString();
            }

            set
            {
            }
        }

        /// <summary>
        /// Emits "&lt;op&gt;(&lt;expression&gt;)" using the Aggregate_Operator member name, for
        /// example "SUM(Amount)"; an empty expression adds nothing.
        /// </summary>
        public void Add(Aggregate_Operator op, string expression)
        {
            if (!string.IsNullOrEmpty(expression))
            {
                base.Add(string.Format("{0}({1})", op.ToString(), expression));
            }
        }
    }

    /// <summary>
    /// Renders "BY " followed by the items' text, or an empty string when there are none.
    /// </summary>
    public class ByStatementEntity : SqlStatementEntity, IBy
    {
        public override string Statement
        {
            get
            {
                var textTemp = new StringBuilder();
                List<IStatement> items = this.OrderedItems;
                if (items != null && items.Count > 0)
                {
                    textTemp.Append("BY ");
                    textTemp.Append(this.GetStatement(items));
                }
                return textTemp.ToString();
            }

            set
            {
            }
        }
    }

    /// <summary>
    /// Renders a COMPUTE clause on a new line from its optional aggregate and BY children.
    /// </summary>
    public class ComputeStatementEntity : SqlStatementEntity, ICOMPUTE
    {
        public override string Statement
        {
            get
            {
                var txtTemp = new StringBuilder();

                // Get is used here rather than the lazy properties, so reading Statement never
                // creates the children.
                var aggregateElement = this.Get<IAggregate>();
                var byElement = this.Get<IBy>();
                // The keyword is written when either child exists, even if its text turns out
                // empty. Because the aggregate text begins with a space, the output has two spaces
                // after "COMPUTE".
                if (byElement != null || aggregateElement != null)
                {
                    txtTemp.AppendLine();
                    txtTemp.Append("COMPUTE ");
                }

                if (aggregateElement != null)
                {
                    var aggregateStatement = aggregateElement.Statement;
                    txtTemp.Append(!string.IsNullOrEmpty(aggregateStatement) ? aggregateStatement + " " : string.Empty);
                }

                if (byElement != null)
                {
                    var byStatement = byElement.Statement;
                    txtTemp.Append(!string.IsNullOrEmpty(byStatement) ? byStatement + " " : string.Empty);
                }

                return txtTemp.ToString();
            }

            set
            {
            }
        }

        /// <summary>
        /// Reading this creates and registers an AggregateStatementEntity when none exists, so
        /// callers can add operators to it directly.
        /// </summary>
        public IAggregate Aggregate
        {
            get
            {
                IAggregate result = Get<IAggregate>();
                if (result == null)
                {
                    result = new AggregateStatementEntity();
                    Aggregate = result;
                }
                return result;
            }
            protected set
            {
                Add<IAggregate>(value, false);
            }
        }

        /// <summary>
        /// Reading this creates and registers a ByStatementEntity the first time no BY child is
        /// found.
        /// </summary>
        public IBy By
        {
            get
            {
                IBy result = Get<IBy>();
                if (result == null)
                {
                    result = new ByStatementEntity();
                    By = result;
                }
                return result;
            }
            protected set
            {
                Add<IBy>(value, false);
            }
        }
    }
}
