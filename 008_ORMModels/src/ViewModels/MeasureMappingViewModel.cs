/*
 * Holds one measure-to-field mapping: the ids of the mapping, cube, data source, measure and
 * field, plus measure and field descriptions and the field name. It is filled either from an
 * OlapMeasureMappingView, which supplies all eight values, or from the OlapMeasureMapping domain
 * model, which supplies only the five ids. On the domain-model path the three text fields stay
 * null. The properties are plain wrappers over the fields.
 */
namespace ORMModels.ViewModels
{
    public class MeasureMappingViewModel
    {
        string iD;
        string cubeID;
        string dataSourceID;
        string measuresID;
        string fieldID;
        string measureDescription;
        string fieldDescription;
        string fieldName;

        public MeasureMappingViewModel() { }


        /// <summary>
        /// Copies all eight values from the view through the properties. A null entity throws
        /// NullReferenceException on the first access.
        /// </summary>
        public MeasureMappingViewModel(BICoreModels.Views.OlapMeasureMappingView entity)
        {
            CubeID = entity.CubeID;
            DataSourceID = entity.DataSourceID;
            // The source member is MeasureID while the target property is MeasuresID. Renaming
            // either side means updating this line and its counterpart in the other constructor.
            MeasuresID = entity.MeasureID;
            FieldID = entity.FieldID;
            ID = entity.ID;
            MeasureDescription = entity.MeasureDescription;
            FieldDescription = entity.FieldDescription;
            FieldName = entity.FieldName;
        }

        /// <summary>
        /// Copies only CubeID, DataSourceID, MeasuresID, FieldID and ID. MeasureDescription,
        /// FieldDescription and FieldName stay null on this path.
        /// </summary>
        public MeasureMappingViewModel(DomainModels.OlapMeasureMapping entity)
        {
            CubeID = entity.CubeID;
            DataSourceID = entity.DataSourceID;
            MeasuresID = entity.MeasureID;
            FieldID = entity.FieldID;
            ID = entity.ID;
        }

        public string ID
        {
            get
            {
                return iD;
            }

            set
            {
                iD = value;
            }
        }

        public string CubeID
        {
            get
            {
                return cubeID;
            }

            set
            {
                cubeID = value;
            }
        }

        public string DataSourceID
        {
            get
            {
                return dataSourceID;
            }

            set
            {
                dataSourceID = value;
            }
        }

        public string MeasuresID
        {
            get
            {
                return measuresID;
            }

            set
            {
                measuresID = value;
            }
        }

        public string FieldID
        {
            get
            {
                return fieldID;
            }

            set
            {
                fieldID = value;
            }
        }

        public string MeasureDescription
        {
            get
            {
                return measureDescription;
            }

            set
            {
                measureDescription = value;
            }
        }

        public string FieldDescription
        {
            get
            {
                return fieldDescription;
            }

            set
            {
                fieldDescription = value;
            }
        }

        public string FieldName
        {
            get
            {
                return fieldName;
            }

            set
            {
                fieldName = value;
            }
        }
    }
}
