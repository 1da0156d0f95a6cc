/*
 * One column's value in a writeback row; IsKey flags key columns.
 */
namespace BICoreModels.Views
{
    public class WritebackColumnMapping
    {
        public string ColumnName { get; set; }

        public string CellValue { get; set; }

        public bool IsKey { get; set; }
    }
}
