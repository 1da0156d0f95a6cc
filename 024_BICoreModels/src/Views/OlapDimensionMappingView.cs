/*
 * Maps a cube dimension to a source field for one cube and data source, with data type, scale and
 * precision on both sides.
 */
namespace BICoreModels.Views
{
    public class OlapDimensionMappingView
    {
        public string ID { get; set; }

        public string CubeID { get; set; }

        public string DataSourceID { get; set; }

        public string DimensionID { get; set; }

        public string DimensionDescription { get; set; }

        public string DimensionDataType { get; set; }

        /// <summary>
        /// Scale and precision are nullable and stay null when unset, which is distinct from a zero
        /// value.
        /// </summary>
        public int? DimensionDataScale { get; set; }

        public int? DimensionDataPrecision { get; set; }

        public string FieldID { get; set; }

        public string FieldDescription { get; set; }

        public string FieldName { get; set; }

        public string FieldDataType { get; set; }

        public int? FieldDataScale { get; set; }

        public int? FieldDataPrecision { get; set; }
    }
}
