/*
 * A flat dimension row for Insight.Database, keyed by ID and attached to its parent slice through
 * SliceID. The full constructor sets every property from its arguments. SliceWithDimensionsView
 * uses it to copy dimensions with the slice's own IDs and a renumbered order.
 */
using Insight.Database;

namespace ORMModels.Views
{
    public class RawDimensionView
    {
        [RecordId]
        public string? ID { get; set; }

        [ParentRecordId]
        public string? SliceID { get; set; }
        public string? CubeID { get; set; }
        public string? Description { get; set; }
        public string? FieldKey { get; set; }
        /// <summary>
        /// When SliceWithDimensionsView builds the row, this is the zero-based position by FieldKey
        /// within the slice.
        /// </summary>
        public int DimensionOrder { get; set; }
        public string? DataType { get; set; }
        public int? DataPrecision { get; set; }
        public int? DataScale { get; set; }
        public bool IsDescription { get; set; }        

        public RawDimensionView()
        { }

        public RawDimensionView(string id, string sliceID, string cubeId, string description, string fieldKey, int dimensionOrder,
            string dataType, int? dataPrecision, int? dataScale, bool isDescription)
        {
            ID = id;
            SliceID = sliceID;
            CubeID = cubeId;
            Description = description;
            FieldKey = fieldKey;
            DimensionOrder = dimensionOrder;
            DataType = dataType;
            DataPrecision = dataPrecision;
            DataScale = dataScale;
            IsDescription = isDescription;
        }
    }
}
