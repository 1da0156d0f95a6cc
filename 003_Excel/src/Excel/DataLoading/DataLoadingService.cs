/*
 * Translates the arguments of an Excel data formula into a QueryAggregateModel.
 * GetQueryAggregateModel resolves group-by, measure and order-by names against the catalog's
 * published columns, then builds a filter tree from the dimension/value pairs and any reporting
 * groups. Each value is classified by GetExcelFunctionParamType as a single item, list, range or
 * null test, negated when the formula carried a not operator, and extra isNull or isNotNull
 * filters decide how blanks and nulls match. ValidateParameterType checks values against the
 * column type and rewrites dates and times as invariant text. The static InputValueCulture and
 * UseLegacyDateParsing settings are shared by every instance.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
using BICoreModels;
using BICoreModels.BusinessEntities;
using Cyrino.Basics;
using Cyrino.Info;
using Shared.Objects;

namespace Excel.DataLoading;

public class DataLoadingService
{
    /// <summary>
    /// Null means no culture was set and the getter falls back to the current culture.
    /// </summary>
    private static System.Globalization.CultureInfo? _inputValueCulture;

    /// <summary>
    /// Configures the culture used to parse date and time values from user input (e.g. in filter parameters).
    /// Defaults to <see cref="System.Globalization.CultureInfo.CurrentCulture"/> when not set.
    /// Ignored when <see cref="UseLegacyDateParsing"/> is true.
    /// </summary>
    public static System.Globalization.CultureInfo InputValueCulture
    {
        // CurrentCulture is read on every get, so while nothing is set the result follows the
        // calling thread's culture at parse time.
        get => _inputValueCulture ?? System.Globalization.CultureInfo.CurrentCulture;
        // Stores a clone, so later changes to the caller's CultureInfo object do not leak in;
        // assigning null clears the setting and restores the CurrentCulture fallback.
        set => _inputValueCulture = (System.Globalization.CultureInfo?)value?.Clone();
    }

    /// <summary>
    /// These exact patterns are tried with the invariant culture only after the culture-aware parse
    /// fails, so month and day names here match in English; DATETIME columns also fall back to
    /// them, giving midnight.
    /// </summary>
    private static readonly string[] _dateFormats =
    {
        "yyyy-MM-dd",         // ISO 8601 (international standard)
        "yyyyMMdd",           // Compact ISO (useful when dates are concatenated as strings)
        "yyyy/MM/dd",         // ISO-like with slashes (common in Europe & Asia)
        "dd-MMM-yyyy",        // Common in UK/India/Australia
        "yyyy-MMM-dd",        // Also seen in finance-related datasets
        "yy-MM-dd",           // Short year format (common in SQL logs)
        "MM/dd/yyyy",
        "MMMM-dd-yy",
        "MM-dd-yyyy",
        "MM-dd-yy",
        "dd-MM-yy",
        "dd.MM.yyyy",         // Common in Germany, Netherlands
        "dd/MM/yyyy",         // Common in UK, Australia, India
        "dddd, dd MMMM yyyy", // Long format (Moscow)
        "dddd, d. MMMM yyyy"  // Long format (Berlin)
    };

    /// <summary>
    /// Exact time patterns used on their own for TIME columns and, joined to each date pattern, for
    /// DATETIME columns.
    /// </summary>
    private static readonly string[] _timeFormats =
    {
        "H:mm",           // 13:50
        "H:mm:ss",        // 13:50:05
        "H:mm:ss.f",      // 13:50:05.5 (fractional second)
        "H:mm:ss.ff",     // 13:50:05.50
        "H:mm:ss.fff",    // 13:50:05.500
        "HH:mm:ss",       // 13:50:05
        "HH:mm",          // 13:50
        "h:mm tt",        // 1:50 PM
        "h:mm:ss tt",     // 1:50:05 PM
    };

    /// <summary>
    /// Every date pattern is joined by one space to every time pattern, 15 × 9 = 135 combinations
    /// such as "dd.MM.yyyy H:mm". Static initializers run in textual order, so this must stay below
    /// both source arrays; otherwise they would still be null here.
    /// </summary>
    private static readonly string[] _dateTimeFormats = _dateFormats
        .SelectMany(dateFormat => _timeFormats.Select(timeFormat => dateFormat + " " + timeFormat))
        .ToArray();

    /// <summary>
    /// When true, uses legacy parsing behavior based on DateTime.Parse with CurrentCulture.
    /// When false, uses InputValueCulture with explicit format support.
    /// </summary>
    public static bool UseLegacyDateParsing { get; set; } = false;

    /// <summary>
    /// Builds one aggregate query. Group-by and order-by names are resolved to script field keys,
    /// and each measure is paired with its operation. The filter is the dimension filter ANDed with
    /// the OR of the reporting-group filters. Names match ColumnFullName_SourceAndField ignoring
    /// case, and an unknown name throws DataLoadingException.
    /// </summary>
    public QueryAggregateModel GetQueryAggregateModel(string envId, CatalogInfo catalogInfo, Dictionary<string, ExcelFormulaParamInfo> dimensionsAndValues, string[] measures, string[] operations, int top, bool distinct, string orderByField, string orderByAD, string[]? groupBy = null, List<Dictionary<string, ExcelFormulaParamInfo>>? reportingGroups = null)
    {
        if (envId == null)
            throw new ArgumentNullException(nameof(envId));
        if (catalogInfo == null)
            throw new ArgumentNullException(nameof(catalogInfo));
        if (dimensionsAndValues == null)
            throw new ArgumentNullException(nameof(dimensionsAndValues));
        if (measures == null)
            throw new ArgumentNullException(nameof(measures));
        if (operations == null)
            throw new ArgumentNullException(nameof(operations));

        // Pairing is by position, so measures[i] is aggregated with operations[i]; an operation
        // entry may be null to request the raw field.
        if (measures.Length != operations.Length)
            throw new ArgumentException($"{nameof(measures)} and {nameof(operations)} must have the same length");
        // Enforces the both-or-neither rule. An empty or whitespace orderByField with a non-null
        // direction still passes here and is then skipped by the check before the order-by block.
        if ((orderByField == null) != (orderByAD == null))
            throw new ArgumentException($"{nameof(orderByField)} and {nameof(orderByAD)} must both have a value or both be null");

        // A top of -1 means no row limit and becomes null; any other value is passed through
        // unchanged. A fresh GUID tags each call for logging.
        var queryAggregateModel = new QueryAggregateModel
        {
            EnvId = envId,
            ProcessId = catalogInfo.CatalogProcess.ProcessID,
            Top = top == -1 ? null : top,
            Distinct = distinct,
            LoggingTrackingId = Guid.NewGuid().ToString(),
        };

        foreach (var group in groupBy.OrEmptyIfNull())
        {
            // Group-by names are looked up in the dimension columns only, unlike measures and
            // order-by fields.
            var columnInfo = catalogInfo.CatalogPublishedDimensionColumns.Find(c => c.ColumnFullName_SourceAndField.Equals(group, StringComparison.OrdinalIgnoreCase));
            if (columnInfo == null)
                throw new DataLoadingException("#GroupBy!", $"Unable to find group by field '{group}' in CatalogPublishedDimensionColumns or CatalogPublishedMeasureColumns");
            queryAggregateModel.GroupBy.Add(columnInfo.FieldKeyInScript);
        }

        for (int i = 0; i < measures.Length; i++)
        {
            var measure = measures[i];
            var operation = operations[i];
            // Measure columns are searched before dimension columns, so a name present in both
            // resolves to the measure column.
            var columnInfo = catalogInfo.CatalogPublishedMeasureColumns.Concat(catalogInfo.CatalogPublishedDimensionColumns).FirstOrDefault(c => c.ColumnFullName_SourceAndField.Equals(measure, StringComparison.OrdinalIgnoreCase));
            if (columnInfo == null)
                throw new DataLoadingException("#Measure!", $"Unable to find measure '{measure}' in CatalogPublishedMeasureColumns");

            var measureField = new QueryFieldModel
            {
                FieldKeyInScript = columnInfo.FieldKeyInScript,
            };
            // Without an operation no Aggregation is attached. "countdistinct" in any case maps to
            // aggregator "count" with IsDistinct set; other operations are only lower-cased, e.g.
            // "Sum" becomes "sum".
            if (operation != null)
            {
                var isDistinct = operation.Equals("countdistinct", StringComparison.OrdinalIgnoreCase);
                measureField.Aggregation = new QueryAggregationModel
                {
                    Aggregator = isDistinct ? "count" : operation.ToLower(),
                    IsDistinct = isDistinct,
                };
            }
            queryAggregateModel.Fields.Add(measureField);
        }

        if (!string.IsNullOrWhiteSpace(orderByField) && orderByAD != null)
        {
            var columnInfo = catalogInfo.CatalogPublishedMeasureColumns.Concat(catalogInfo.CatalogPublishedDimensionColumns).FirstOrDefault(c => c.ColumnFullName_SourceAndField.Equals(orderByField, StringComparison.OrdinalIgnoreCase));
            if (columnInfo == null)
                throw new DataLoadingException("#Measure!", $"Unable to find measure '{orderByField}' in CatalogPublishedMeasureColumns");

            // Only "asc", in any case, is ascending; every other direction text, including "desc"
            // or a typo, sorts descending.
            queryAggregateModel.OrderBy.Add(new QueryOrderByModel()
            {
                FieldKeyInScript = columnInfo.FieldKeyInScript,
                AscendingOrDescending = orderByAD.Equals("asc", StringComparison.OrdinalIgnoreCase) ? QueryOrderByDirection.Ascending : QueryOrderByDirection.Descending,
            });
        }

        // This is null when the dictionary is empty or every dimension value is a wildcard, and
        // the query then has no base filter.
        queryAggregateModel.RootFilterGroup = this.GetQueryFilterModel(catalogInfo, dimensionsAndValues);

        if (reportingGroups?.Count > 0)
        {
            // Each reporting group becomes its own ANDed filter. Groups whose values are all
            // wildcards yield null and are dropped before the rest are ORed.
            var filterModels = reportingGroups.Select(x => this.GetQueryFilterModel(catalogInfo, x)).Where(x => x != null).ToList();
            if (filterModels.Count > 0)
            {
                var combinedReportingGroups = new QueryFilterModel
                {
                    Type = QueryFilterType.Group,
                    GroupType = QueryFilterGroupType.Or,
                    Children = filterModels,
                };

                // Example: a base filter on one dimension plus two reporting groups gives
                // AND(base, OR(group1, group2)). Without a base filter, the OR group becomes the
                // root.
                if (queryAggregateModel.RootFilterGroup == null)
                {
                    queryAggregateModel.RootFilterGroup = combinedReportingGroups;
                }
                else
                {
                    queryAggregateModel.RootFilterGroup = new QueryFilterModel
                    {
                        Type = QueryFilterType.Group,
                        GroupType = QueryFilterGroupType.And,
                        Children = new List<QueryFilterModel>(2)
                        {
                            queryAggregateModel.RootFilterGroup,
                            combinedReportingGroups,
                        }
                    };
                }
            }
        }

        return queryAggregateModel;
    }

    /// <summary>
    /// A single-entry dictionary returns that dimension's filter directly, unwrapped and possibly
    /// null. Otherwise all non-null filters are ANDed in a group; an empty dictionary, or one whose
    /// filters are all null, returns null.
    /// </summary>
    private QueryFilterModel? GetQueryFilterModel(CatalogInfo catalogInfo, Dictionary<string, ExcelFormulaParamInfo> dimensionsAndValues)
    {
        if (dimensionsAndValues.Count == 1)
        {
            return GetQueryFilterModel(catalogInfo, dimensionsAndValues.First().Key, dimensionsAndValues.First().Value);
        }
        else
        {
            var queryFilterModel = new QueryFilterModel
            {
                Type = QueryFilterType.Group,
                GroupType = QueryFilterGroupType.And,
                Children = new List<QueryFilterModel>()
            };
            foreach (var x in dimensionsAndValues)
            {
                var filter = GetQueryFilterModel(catalogInfo, x.Key, x.Value);
                if (filter != null)
                {
                    queryFilterModel.Children.Add(filter);
                }
            }
            if (queryFilterModel.Children.Count == 0)
            {
                return null;
            }
            return queryFilterModel;
        }
    }

    /// <summary>
    /// Turns one dimension and its formula value into a filter, or returns null when the value
    /// imposes no restriction. The dimension is resolved first, so an unknown name throws even for
    /// a wildcard value.
    /// </summary>
    private QueryFilterModel? GetQueryFilterModel(CatalogInfo catalogInfo, string dimensionKey, ExcelFormulaParamInfo excelFormulaParamInfo)
    {
        var columnInfo = catalogInfo.CatalogPublishedDimensionColumns.Find(c => c.ColumnFullName_SourceAndField.Equals(dimensionKey, StringComparison.OrdinalIgnoreCase));
        if (columnInfo == null)
        {
            throw new DataLoadingException("#Parameter2!", $"Unable to find dimension '{dimensionKey}' in CatalogPublishedDimensionColumns");
        }

        // "*" and "[*:*]" mean every value. They are caught before classification because "[*:*]"
        // would otherwise be treated as a range.
        if (excelFormulaParamInfo.ParamValue == "*" || excelFormulaParamInfo.ParamValue == "[*:*]")
        {
            return null;
        }

        var paramType = GetExcelFunctionParamType(excelFormulaParamInfo);
        switch (paramType)
        {
            case ExcelFunctionParamType.AllItems:
                return null;

            case ExcelFunctionParamType.ListOfItems:
            case ExcelFunctionParamType.NotInListOfItems:
                // Empty entries between commas are removed, so "a,,b" gives two items. Entries are
                // not trimmed, so "a, b" keeps the leading space in " b".
                var splittedList = excelFormulaParamInfo.ParamValue.Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries);
                for (int i = 0; i < splittedList.Length; i++)
                {
                    // Normalizes the item in place through ref; a DATE item, for example, is
                    // rewritten as "yyyy-MM-dd". The blank indicator passes through untouched and
                    // is then replaced by an empty string.
                    ValidateParameterType(ref splittedList[i], columnInfo, omitGlobalVariable: true);
                    if (splittedList[i].Equals(Constants.BlankIndicator, StringComparison.OrdinalIgnoreCase))
                    {
                        splittedList[i] = string.Empty;
                    }
                }

                // Any blank item makes the helper add a null test. The empty string itself stays
                // in the list, so empty text also matches.
                var filterModel = GetAdditionalQueryFilterModelForBlank(splittedList.Any(string.IsNullOrEmpty));
                filterModel.Children.Add(
                    new QueryFilterModel
                    {
                        Type = QueryFilterType.Filter,
                        FieldKeyInScript = columnInfo.FieldKeyInScript,
                        Operator = paramType == ExcelFunctionParamType.ListOfItems ? BaseQueryFilterOperationSimple.inList.ToString() : BaseQueryFilterOperationSimple.notInList.ToString(),
                        Values = splittedList.ToList()
                    });

                // When no null-handling child was added, the lone simple filter is returned
                // without its Group wrapper.
                return filterModel.Children.Count == 1 ? filterModel.Children[0] : filterModel;

            case ExcelFunctionParamType.RangeOfItems:
            case ExcelFunctionParamType.NotInRangeOfItems:
                // Drops the surrounding brackets and splits on every colon; only the first two
                // parts are read. For example, "[10:20]" gives lower "10" and upper "20".
                var splittedRange = excelFormulaParamInfo.ParamValue.Substring(1, excelFormulaParamInfo.ParamValue.Length - 2).Split(':');
                if (splittedRange[0].Equals(Constants.BlankIndicator, StringComparison.OrdinalIgnoreCase))
                    splittedRange[0] = string.Empty;
                if (splittedRange[1].Equals(Constants.BlankIndicator, StringComparison.OrdinalIgnoreCase))
                    splittedRange[1] = string.Empty;

                // An end that is empty after trimming counts as blank and triggers the null
                // handling.
                filterModel = GetAdditionalQueryFilterModelForBlank(hasEmptyValue: splittedRange[0].Trim() == string.Empty || splittedRange[1].Trim() == string.Empty);

                // An open lower end ("*") keeps only an upper bound: value <= upper, or value >
                // upper when negated. The "*" end itself is never validated.
                if (splittedRange[0] == "*")
                {
                    ValidateParameterType(ref splittedRange[1], columnInfo, omitGlobalVariable: true);
                    filterModel.Children.Add(new QueryFilterModel
                    {
                        Type = QueryFilterType.Filter,
                        FieldKeyInScript = columnInfo.FieldKeyInScript,
                        Operator = paramType == ExcelFunctionParamType.RangeOfItems ? BaseQueryFilterOperationSimple.smallerEqual.ToString() : BaseQueryFilterOperationSimple.greaterThan.ToString(),
                        Values = new List<string> { splittedRange[1] }
                    });
                }
                else if (splittedRange[1] == "*")
                {
                    // An open upper end keeps only a lower bound: value >= lower, or value < lower
                    // when negated.
                    ValidateParameterType(ref splittedRange[0], columnInfo, omitGlobalVariable: true);
                    filterModel.Children.Add(new QueryFilterModel
                    {
                        Type = QueryFilterType.Filter,
                        FieldKeyInScript = columnInfo.FieldKeyInScript,
                        Operator = paramType == ExcelFunctionParamType.RangeOfItems ? BaseQueryFilterOperationSimple.greaterEqual.ToString() : BaseQueryFilterOperationSimple.smallerThan.ToString(),
                        Values = new List<string> { splittedRange[0] }
                    });
                }
                else
                {
                    ValidateParameterType(ref splittedRange[0], columnInfo, omitGlobalVariable: true);
                    ValidateParameterType(ref splittedRange[1], columnInfo, omitGlobalVariable: true);

                    // A negated range with an empty end adds no notBetween filter, so only the
                    // helper's isNotNull remains; negated "[:5]" reduces to a lone isNotNull
                    // filter. A plain range always keeps between, even with an empty bound,
                    // alongside the isNull alternative.
                    if ((splittedRange[0] != string.Empty && splittedRange[1] != string.Empty) || paramType == ExcelFunctionParamType.RangeOfItems)
                    {
                        filterModel.Children.Add(new QueryFilterModel
                        {
                            Type = QueryFilterType.Filter,
                            FieldKeyInScript = columnInfo.FieldKeyInScript,
                            Operator = paramType == ExcelFunctionParamType.RangeOfItems ? BaseQueryFilterOperationSimple.between.ToString() : BaseQueryFilterOperationSimple.notBetween.ToString(),
                            Values = new List<string> { splittedRange[0], splittedRange[1] }
                        });
                    }
                }
                return filterModel.Children.Count == 1 ? filterModel.Children[0] : filterModel;

            case ExcelFunctionParamType.SingleItem:
            case ExcelFunctionParamType.NotSingleItem:
                // A value equal to the blank indicator, in any case, is treated as empty.
                var itemValue = excelFormulaParamInfo.ParamValue;
                if (Constants.BlankIndicator.Equals(itemValue, StringComparison.OrdinalIgnoreCase))
                    itemValue = string.Empty;

                ValidateParameterType(ref itemValue, columnInfo, omitGlobalVariable: true);

                // Example: an empty value without negation gives OR(isNull, equal ""), so blanks
                // match both nulls and empty strings. Negated, it gives AND(isNotNull, not "").
                filterModel = GetAdditionalQueryFilterModelForBlank(hasEmptyValue: itemValue.Trim() == string.Empty);

                // Any * or ? switches to a pattern match, like or notLike; otherwise an exact
                // equal or not comparison is used.
                var operation = (paramType == ExcelFunctionParamType.SingleItem
                    ? (itemValue.Contains("*") || itemValue.Contains("?") ? BaseQueryFilterOperationSimple.like : BaseQueryFilterOperationSimple.equal)
                    : (itemValue.Contains("*") || itemValue.Contains("?")) ? BaseQueryFilterOperationSimple.notLike : BaseQueryFilterOperationSimple.not).ToString();

                // Excel wildcards are rewritten as SQL LIKE wildcards, * to % and ? to _, so "Ab*"
                // becomes like "Ab%".
                filterModel.Children.Add(new QueryFilterModel
                {
                    Type = QueryFilterType.Filter,
                    FieldKeyInScript = columnInfo.FieldKeyInScript,
                    Operator = operation,
                    Values = new List<string> { itemValue.Replace('*', '%').Replace('?', '_') }
                });
                return filterModel.Children.Count == 1 ? filterModel.Children[0] : filterModel;

            // The null indicator becomes a bare isNull or isNotNull test, with no value validation
            // and no blank handling.
            case ExcelFunctionParamType.NullValue:
                return new QueryFilterModel
                {
                    Type = QueryFilterType.Filter,
                    FieldKeyInScript = columnInfo.FieldKeyInScript,
                    Operator = BaseQueryFilterOperationSimple.isNull.ToString(),
                };

            case ExcelFunctionParamType.NotNullValue:
                return new QueryFilterModel
                {
                    Type = QueryFilterType.Filter,
                    FieldKeyInScript = columnInfo.FieldKeyInScript,
                    Operator = BaseQueryFilterOperationSimple.isNotNull.ToString(),
                };

            default:
                throw new DataLoadingException("#Parameter!", $"The parameter type '{paramType}' for '{dimensionKey}' is not supported");
        }

        // Creates the Group that carries null handling for the caller's simple filter. Blank and
        // negated gives AND with isNotNull, and only one of the two gives OR with isNull. Neither
        // gives an empty group whose GroupType stays unset; callers then discard it by unwrapping
        // their single child.
        QueryFilterModel GetAdditionalQueryFilterModelForBlank(bool hasEmptyValue)
        {
            var filterModel = new QueryFilterModel()
            {
                Type = QueryFilterType.Group,
                Children = new List<QueryFilterModel>()
            };

            // A negated filter that includes blank excludes nulls too: a negated list of "a" and
            // the blank indicator becomes AND(isNotNull, notInList("a", "")).
            if (hasEmptyValue && excelFormulaParamInfo.ParamNotOperatorIncluded)
            {
                filterModel.GroupType = QueryFilterGroupType.And;
                filterModel.Children.Add(new QueryFilterModel
                {
                    Type = QueryFilterType.Filter,
                    FieldKeyInScript = columnInfo.FieldKeyInScript,
                    Operator = BaseQueryFilterOperationSimple.isNotNull.ToString()
                });
            }
            else if ((hasEmptyValue && !excelFormulaParamInfo.ParamNotOperatorIncluded) || excelFormulaParamInfo.ParamNotOperatorIncluded)
            {
                // This is reached when exactly one of blank and negation holds, since the
                // condition reduces to that once the first branch is ruled out. A negated filter
                // without blank keeps nulls: negated "a,b" becomes OR(isNull, notInList("a","b")).
                filterModel.GroupType = QueryFilterGroupType.Or;
                filterModel.Children.Add(new QueryFilterModel
                {
                    Type = QueryFilterType.Filter,
                    FieldKeyInScript = columnInfo.FieldKeyInScript,
                    Operator = BaseQueryFilterOperationSimple.isNull.ToString()
                });
            }

            return filterModel;
        }
    }

    /// <summary>
    /// Checks a filter value against the column's type and rewrites DATE, DATETIME and TIME values
    /// in place through ref as fixed invariant text. Numeric values are only checked, not
    /// rewritten. Invalid values throw DataLoadingException with code "#Parameter!".
    /// </summary>
    public static void ValidateParameterType(ref string value, ColumnInfo columnInfo, bool omitGlobalVariable = false)
    {
        if (columnInfo == null)
            throw new ArgumentNullException(nameof(columnInfo));

        // The blank and null indicators, matched in exact case, and the empty string skip every
        // check and are left as they are.
        if (value == Constants.BlankIndicator || value == Constants.NullIndicator || value == string.Empty)
            return;

        // When omitGlobalVariable is set, values starting with "@@" after trimming are returned
        // unchanged; every call in this class sets it.
        if (omitGlobalVariable && value.Trim().StartsWith("@@"))
            return;

        // This double.TryParse overload parses with the current culture.
        if (columnInfo.IsSQLTypeNumeric && !double.TryParse(value, out double _))
        {
            throw new DataLoadingException("#Parameter!", $"The value '{value}' is not valid for the dimension '{columnInfo.ColumnFullName_SourceAndField}'");
        }
        // UseLegacyDateParsing only chooses the culture for the first, culture-aware TryParse. The
        // exact-format fallbacks below use the invariant culture in both modes.
        var cultureInfo = UseLegacyDateParsing ? System.Globalization.CultureInfo.CurrentCulture : InputValueCulture;

        if (columnInfo.DrataliaDataType == DrataliaDataTypes.DATE)
        {
            // The culture-aware parse runs before the exact formats, so its reading wins whenever
            // it succeeds on an ambiguous value.
            if (DateTime.TryParse(value, cultureInfo, System.Globalization.DateTimeStyles.None, out DateTime dateValue)
                || DateTime.TryParseExact(value, _dateFormats, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out dateValue))
            {
                // Use fixed format "yyyy-MM-dd" instead of DateTimeFormat.ShortDatePattern for locale-independent
                // culture-invariant date values. ShortDatePattern varies by OS locale (e.g. Hungarian: "2026. 06. 26.",
                // UK: "26/06/2026") which produces invalid date strings in Dratalia Reference descriptors and
                // Database Connector dimension queries. DateFormat and InputValueFormat are relevant only for dimension loading.
                value = dateValue.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture);
            }
            else
            {
                throw new DataLoadingException("#Parameter!", $"The value '{value}' is not valid for the dimension '{columnInfo.ColumnFullName_SourceAndField}'");
            }
        }
        else if (columnInfo.DrataliaDataType == DrataliaDataTypes.DATETIME)
        {
            if (DateTime.TryParse(value, cultureInfo, System.Globalization.DateTimeStyles.None, out DateTime dateTimeValue)
                || DateTime.TryParseExact(value, _dateTimeFormats, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out dateTimeValue)
                || DateTime.TryParseExact(value, _dateFormats, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out dateTimeValue)
                )
            {
                // Uses the sortable pattern plus milliseconds: 5 March 2024 13:50:05.5 becomes
                // "2024-03-05T13:50:05.500". A date-only input falls through to the date formats
                // and gets "T00:00:00.000".
                value = dateTimeValue.ToString(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat.SortableDateTimePattern + ".fff", System.Globalization.CultureInfo.InvariantCulture);
            }
            else
            {
                throw new DataLoadingException("#Parameter!", $"The value '{value}' is not valid for the dimension '{columnInfo.ColumnFullName_SourceAndField}'");
            }
        }
        else if (columnInfo.DrataliaDataType == DrataliaDataTypes.TIME)
        {
            if (DateTime.TryParse(value, cultureInfo, System.Globalization.DateTimeStyles.None, out DateTime dateTimeValue)
                || DateTime.TryParseExact(value, _timeFormats, System.Globalization.CultureInfo.InvariantCulture, System.Globalization.DateTimeStyles.None, out dateTimeValue))
            {
                // Keeps only the time of day in TimeSpan constant format, so "1:50 PM" becomes
                // "13:50:00". A fractional second prints seven digits, e.g. "13:50:05.5000000".
                value = dateTimeValue.TimeOfDay.ToString("c", System.Globalization.CultureInfo.InvariantCulture);
            }
            else
            {
                throw new DataLoadingException("#Parameter!", $"The value '{value}' is not valid for the dimension '{columnInfo.ColumnFullName_SourceAndField}'");
            }
        }
    }

    /// <summary>
    /// Classifies a value by its shape in this order: empty text, any comma (list), bracketed text
    /// containing a colon (range), the upper-cased value equal to the null indicator, then a single
    /// item. ParamNotOperatorIncluded picks each negated variant. Order matters: "[1,5:9]" has a
    /// comma and is a list, while "[5]" has no colon and is a single item.
    /// </summary>
    private ExcelFunctionParamType GetExcelFunctionParamType(ExcelFormulaParamInfo paramInfo)
    {
        // An empty value is a single item that later compares against empty text with null
        // handling. Returning here also keeps the Substring calls below from running on an empty
        // string, where they would throw.
        if (paramInfo.ParamValue.Length == 0)
        {
            if (paramInfo.ParamNotOperatorIncluded)
                return ExcelFunctionParamType.NotSingleItem;
            else
                return ExcelFunctionParamType.SingleItem;
        }

        if (paramInfo.ParamValue.IndexOf(",") > -1)
        {
            if (paramInfo.ParamNotOperatorIncluded)
                return ExcelFunctionParamType.NotInListOfItems;
            else
                return ExcelFunctionParamType.ListOfItems;
        }
        else if (paramInfo.ParamValue.Substring(0, 1) == "[" && paramInfo.ParamValue.Substring(paramInfo.ParamValue.Length - 1, 1) == "]" && paramInfo.ParamValue.Contains(':'))
        {
            if (paramInfo.ParamNotOperatorIncluded)
                return ExcelFunctionParamType.NotInRangeOfItems;
            else
                return ExcelFunctionParamType.RangeOfItems;
        }
        else if (paramInfo.ParamValue.ToUpper() == Constants.NullIndicator)
        {
            if (paramInfo.ParamNotOperatorIncluded)
                return ExcelFunctionParamType.NotNullValue;
            else
                return ExcelFunctionParamType.NullValue;
        }
        else
        {
            if (paramInfo.ParamNotOperatorIncluded)
                return ExcelFunctionParamType.NotSingleItem;
            else
                return ExcelFunctionParamType.SingleItem;
        }
    }
    /// <summary>
    /// The shapes a formula value can take; each Not member is the negated form of its counterpart.
    /// </summary>
    private enum ExcelFunctionParamType
    {
        ListOfItems = 0,
        RangeOfItems = 1,
        AllItems = 2,
        SingleItem = 3,
        NullValue = 4,
        NotInListOfItems = 5,
        NotInRangeOfItems = 6,
        NotSingleItem = 7,
        NotNullValue = 8
    }
}
