/*
 * One measure or field in a mapping list, with its type details and a FullType text built from
 * them.
 */
namespace BICoreModels.ViewModels
{
    public class MeasureMappingListViewModel
    {
        public MeasureMappingListViewModel() { }

        public MeasureMappingListViewModel(
            string id,
            string description,
            string dataType,
            int? dataScale,
            int? dataPrecision)
        {
            ID = id;
            Description = description;
            DataType = dataType;
            DataScale = dataScale;
            DataPrecision = dataPrecision;
            // Scale comes before precision in the parameters, but OlapDotNetDataType gets
            // precision and then scale. FullType is computed only once, here; later changes to the
            // type fields do not refresh it.
            BusinessEntities.OlapDotNetDataType myDataType = new BusinessEntities.OlapDotNetDataType(DataType, DataPrecision, DataScale);
            FullType = myDataType.ToString();
        }

        public string ID { get; set; }
        public string Description { get; set; }
        public string DataType { get; set; }
        public int? DataPrecision { get; set; }
        public int? DataScale { get; set; }
        public string FullType { get; set; }
    }
}
