/*
 * Describes a table column: its name, position, data type, optional precision and scale, and a
 * nullability flag held as a string.
 */
namespace BICoreModels.Views
{
    public class SqlColumn
    {
        public string ColumnName { get; set; }
        public int OrdinalPosition { get; set; }
        public string DataType { get; set; }
        public int? DataPrecision { get; set; }
        public int? DataScale { get; set; }
        public string IsNullable { get; set; }
        public string TableName { get; set; }
    }
}
