/*
 * Slice records together with their dimensions. SliceWithDimensionsView is the Insight.Database
 * shape, keyed by ID under a cube. Its full constructor rebuilds each given dimension with this
 * slice's ID and cube ID, sorted by FieldKey and numbered from zero. SliceWithParentView is a
 * plain variant that adds a parent name and carries no Insight markers.
 */
using Insight.Database;
using System.Collections.Generic;
using System.Linq;

namespace ORMModels.Views
{
    public class SliceWithDimensionsView
    {
        [RecordId]
        public string? ID { get; set; }
        [ParentRecordId]
        public string? CubeID { get; set; }
        public string? Description { get; set; }
        public bool IsMainSlice { get; set; }
        public string? ParentID { get; set; }
        public long RecordCount { get; set; }
        public bool ReloadSlice { get; set; }
        [ChildRecords]
        public List<RawDimensionView> Dimensions { get; set; } = new();

        public SliceWithDimensionsView()
        {
        }

        public SliceWithDimensionsView(string id, string? cubeID, string description, bool isMainSlice, string? parentID,
            long recordCount, bool reloadSlice, List<RawDimensionView> dimensions)
        {
            ID = id;
            CubeID = cubeID;
            Description = description;
            IsMainSlice = isMainSlice;
            ParentID = parentID;
            RecordCount = recordCount;
            ReloadSlice = reloadSlice;
            int dimensionOrder = 0;
            // Sorting by FieldKey makes the numbering independent of the input order. For example,
            // keys "b", "a", "c" become a=0, b=1, c=2, so two slices with the same dimensions get
            // identical lists.
            foreach (var d in dimensions.OrderBy(e => e.FieldKey)) //added order to avoid problems when comparing
            {
                // Each dimension is rebuilt as a new object, so the input list is not modified.
                // SliceID and CubeID come from this slice and replace whatever the input held.
                Dimensions.Add(
                    new RawDimensionView(d.ID, ID, CubeID, d.Description, d.FieldKey,
                    dimensionOrder, d.DataType, d.DataPrecision, d.DataScale, d.IsDescription));
                dimensionOrder += 1;
            }
        }
    }

    public class SliceWithParentView
    {
        public string? ID { get; set; }
        public string? CubeID { get; set; }
        public string? Description { get; set; }
        public bool IsMainSlice { get; set; }
        public string? ParentID { get; set; }
        public string? ParentName { get; set; }
        public long RecordCount { get; set; }
        public bool ReloadSlice { get; set; }
        public List<RawDimensionView> Dimensions { get; set; } = new();
    }
}
