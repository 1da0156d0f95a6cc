/*
 * Maps a cube measure to a source field for one cube and data source, with data type, scale and
 * precision on both sides.
 */
namespace BICoreModels.Views
{
    public class OlapMeasureMappingView
    {
        public string ID { get; set; }

        public string CubeID { get; set; }

        public string DataSourceID { get; set; }

        public string MeasureID { get; set; }

        public string MeasureDescription { get; set; }

        public string MeasureDataType { get; set; }

        /// <summary>
        /// Scale and precision are nullable and stay null when unset, which is distinct from a zero
        /// value.
        /// </summary>
        public int? MeasureDataScale { get; set; }

        public int? MeasureDataPrecision { get; set; }

        public string FieldID { get; set; }

        public string FieldDescription { get; set; }

        public string FieldName { get; set; }

        public string FieldDataType { get; set; }

        public int? FieldDataScale { get; set; }

        public int? FieldDataPrecision { get; set; }
    }
}
