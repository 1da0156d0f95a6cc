/*
 * Checks how DataLoadingService turns one Excel formula parameter into the root filter of an
 * aggregate query. A comma list becomes inList, [a:b] becomes between, a single value becomes
 * equal and *NULL becomes isNull. Text given for an integer column fails with the #Parameter!
 * code. The last test checks that a date-time value is rewritten in a fixed Gregorian form
 * whatever the thread culture.
 */
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Threading;
using BICoreModels;
using BICoreModels.BusinessEntities;
using Cyrino.Info;
using Excel.DataLoading;
using Xunit;

namespace Excel.DataLoading.Tests
{
    public class DataLoadingServiceTests
    {
        /// <summary>
        /// Columns are addressed as ColumnSource.ColumnName, for example Sales.Region, and each
        /// maps to its FieldKeyInScript in the built query.
        /// </summary>
        private static CatalogInfo Catalog()
        {
            var catalog = new CatalogInfo { CatalogNickname = "Sales", CatalogProcess = new ProcessInfo("P1") };
            catalog.CatalogPublishedDimensionColumns.Add(new ColumnInfo { ColumnSource = "Sales", ColumnName = "Region", FieldKeyInScript = "f_region", ColumnType = SqlDbType.NVarChar, DrataliaDataType = DrataliaDataTypes.CHAR });
            catalog.CatalogPublishedDimensionColumns.Add(new ColumnInfo { ColumnSource = "Sales", ColumnName = "Qty", FieldKeyInScript = "f_qty", ColumnType = SqlDbType.Int, DrataliaDataType = DrataliaDataTypes.INTEGER });
            catalog.CatalogPublishedMeasureColumns.Add(new ColumnInfo { ColumnSource = "Sales", ColumnName = "Amount", FieldKeyInScript = "f_amount", ColumnType = SqlDbType.Decimal, DrataliaDataType = DrataliaDataTypes.NUMERIC });
            return catalog;
        }

        private static QueryAggregateModel Query(string dimension, string value)
        {
            var parameters = new Dictionary<string, ExcelFormulaParamInfo> { { dimension, new ExcelFormulaParamInfo(dimension, value, false) } };
            // Asks for the sum of Sales.Amount in ENV1; with -1 here, Top comes out null, as the
            // first test asserts.
            return new DataLoadingService().GetQueryAggregateModel("ENV1", Catalog(), parameters, new[] { "Sales.Amount" }, new[] { "sum" }, -1, false, null, null);
        }

        [Fact]
        public void ListParameterBecomesInListFilterOfTheQuery()
        {
            var query = Query("Sales.Region", "North,South");

            Assert.Equal("ENV1", query.EnvId);
            Assert.Equal("P1", query.ProcessId);
            Assert.Null(query.Top);
            Assert.Equal("f_amount", query.Fields[0].FieldKeyInScript);
            Assert.Equal("sum", query.Fields[0].Aggregation.Aggregator);
            var filter = query.RootFilterGroup;
            Assert.Equal(QueryFilterType.Filter, filter.Type);
            Assert.Equal("f_region", filter.FieldKeyInScript);
            Assert.Equal("inList", filter.Operator);
            // The value is split on commas, so North,South gives two values.
            Assert.Equal(new[] { "North", "South" }, filter.Values);
        }

        [Fact]
        public void RangeParameterBecomesBetweenFilter()
        {
            var filter = Query("Sales.Qty", "[1:5]").RootFilterGroup;

            Assert.Equal("f_qty", filter.FieldKeyInScript);
            Assert.Equal("between", filter.Operator);
            // The two bounds inside [1:5] become the two values, low first.
            Assert.Equal(new[] { "1", "5" }, filter.Values);
        }

        [Fact]
        public void SingleParameterBecomesEqualFilter()
        {
            var filter = Query("Sales.Region", "North").RootFilterGroup;

            Assert.Equal("equal", filter.Operator);
            Assert.Equal(new[] { "North" }, filter.Values);
        }

        [Fact]
        public void NullParameterBecomesIsNullFilter()
        {
            var filter = Query("Sales.Region", "*NULL").RootFilterGroup;

            Assert.Equal("f_region", filter.FieldKeyInScript);
            Assert.Equal("isNull", filter.Operator);
        }

        [Fact]
        public void TextForNumericDimensionIsRejectedWithCellErrorCode()
        {
            var ex = Assert.Throws<DataLoadingException>(() => Query("Sales.Qty", "abc"));

            // Qty is an INTEGER column, so abc fails validation, and ExcelMessage carries the cell
            // error code.
            Assert.Equal("#Parameter!", ex.ExcelMessage);
        }

        [Fact]
        public void DateTimeValueIsWrittenWithGregorianYearUnderThaiCulture()
        {
            var previous = Thread.CurrentThread.CurrentCulture;
            // th-TH formats dates with the Thai Buddhist calendar, whose years run 543 ahead of
            // the Gregorian ones.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("th-TH");
            try
            {
                var value = "5/3/2567 13:50:05";
                DataLoadingService.ValidateParameterType(ref value, new ColumnInfo { ColumnSource = "Sales", ColumnName = "Stamp", DrataliaDataType = DrataliaDataTypes.DATETIME });

                // 5/3/2567 is read day first as 5 March 2567. Since 2567 − 543 = 2024, the value
                // is written as yyyy-MM-ddTHH:mm:ss.fff.
                Assert.Equal("2024-03-05T13:50:05.000", value);
            }
            finally
            {
                // The culture is restored so later code on this thread parses with its usual
                // culture.
                Thread.CurrentThread.CurrentCulture = previous;
            }
        }
    }
}
