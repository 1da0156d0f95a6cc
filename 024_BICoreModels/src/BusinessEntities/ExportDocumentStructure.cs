/*
 * Shapes data for an export: row values as objects, one string-to-string map per column, pivot
 * rows, and aggregate values. The constructor stores the references as given, without copying.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class ExportDocumentStructure
    {
        public object[][] Data { get; set; }
        public Dictionary<string, string>[] Columns { get; set; }
        public ExcelPivot[][] PivotRows { get; set; }
        public string[] AggregateValues { get; set; }

        public ExportDocumentStructure()
        {
        }

        public ExportDocumentStructure(object[][] data, Dictionary<string, string>[] columns, ExcelPivot[][] pivotData, string[] aggregateData)
        {
            Data = data;
            Columns = columns;
            PivotRows = pivotData;
            AggregateValues = aggregateData;
        }
    }
}
