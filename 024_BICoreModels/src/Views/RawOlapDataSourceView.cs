/*
 * Summarizes a cube's data source: its version, counts of dimension and measure mappings, active,
 * group-by and dynamic data flags, and a stored procedure name.
 */
namespace BICoreModels.Views
{
    public class RawOlapDataSourceView
    {
        public string ID { get; set; }

        public string CubeID { get; set; }

        public string DataSourceID { get; set; }

        public string Description { get; set; }
       
        public int Version { get; set; }

        public int NumberOfDimensionMappings { get; set; }

        public int NumberOfMeasureMappings { get; set; }

        public bool IsActive { get; set; }

        public bool IsGroupBy { get; set; }

        public bool IsDynamicData { get; set; }

        public string StoreProcedure { get; set; }
    }
}
