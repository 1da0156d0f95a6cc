/*
 * One dimension or field in a mapping list, with its type details and a FullType text built from
 * them by OlapDotNetDataType.
 */
namespace BICoreModels.ViewModels
{
    public class DimensionMappingListViewModel
    {
        public DimensionMappingListViewModel() { }

        public DimensionMappingListViewModel(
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
            // The constructor takes scale before precision, but OlapDotNetDataType is given
            // precision and then scale. FullType is computed only here, so changing DataType,
            // DataPrecision or DataScale afterwards does not update it, and the parameterless
            // constructor leaves it null.
            BusinessEntities.OlapDotNetDataType myOlapDotNetDataType = new BusinessEntities.OlapDotNetDataType(DataType, DataPrecision, DataScale);
            FullType = myOlapDotNetDataType.ToString();
        }

        public string ID { get; set; }
        public string Description { get; set; }
        public string DataType { get; set; }
        public int? DataPrecision { get; set; }
        public int? DataScale { get; set; }
        public string FullType { get; set; }
    }
}
