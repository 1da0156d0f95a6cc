/*
 * Holds one cube measure: its id, cube id, description, field key, data type with optional
 * precision and scale, aggregate flag, parent id, creation and modification dates and users, and
 * an IsNew flag. Every property is a plain wrapper over its field. The CubeMeasure constructor
 * copies thirteen of the fourteen values. IsNew is not set by it and stays false, so code that
 * creates a new measure has to set IsNew itself.
 */
using System;

namespace ORMModels.ViewModels
{
    public class MeasureViewModel
    {
        string iD;
        string cubeID;
        string description;
        string fieldKey;
        /// <summary>
        /// DataType is a free string. No value list or check applies here, so it carries whatever
        /// the source entity holds.
        /// </summary>
        string dataType;
        /// <summary>
        /// These are nullable, so an absent precision or scale is kept as null instead of being
        /// turned into 0. The scale is not checked against the precision.
        /// </summary>
        int? dataPrecision;
        int? dataScale;
        bool isAggregate;
        string parentId;
        /// <summary>
        /// DateTime is a value type, so both dates read as DateTime.MinValue on an instance made
        /// with the empty constructor, not as null.
        /// </summary>
        DateTime createdDate;
        DateTime modifiedDate;
        string createdBy;
        string modifiedBy;
        /// <summary>
        /// IsNew is the one field the CubeMeasure constructor does not assign. It defaults to false
        /// unless a caller sets it.
        /// </summary>
        bool isNew;

        #region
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

        public string Description
        {
            get
            {
                return description;
            }

            set
            {
                description = value;
            }
        }

        public string FieldKey
        {
            get
            {
                return fieldKey;
            }

            set
            {
                fieldKey = value;
            }
        }

        public string DataType
        {
            get
            {
                return dataType;
            }

            set
            {
                dataType = value;
            }
        }

        public int? DataPrecision
        {
            get
            {
                return dataPrecision;
            }

            set
            {
                dataPrecision = value;
            }
        }

        public int? DataScale
        {
            get
            {
                return dataScale;
            }

            set
            {
                dataScale = value;
            }
        }

        public bool IsAggregate
        {
            get
            {
                return isAggregate;
            }

            set
            {
                isAggregate = value;
            }
        }

        public string ParentId
        {
            get
            {
                return parentId;
            }

            set
            {
                parentId = value;
            }
        }

        public DateTime CreatedDate
        {
            get
            {
                return createdDate;
            }

            set
            {
                createdDate = value;
            }
        }

        public DateTime ModifiedDate
        {
            get
            {
                return modifiedDate;
            }

            set
            {
                modifiedDate = value;
            }
        }

        public string CreatedBy
        {
            get
            {
                return createdBy;
            }

            set
            {
                createdBy = value;
            }
        }

        public string ModifiedBy
        {
            get
            {
                return modifiedBy;
            }

            set
            {
                modifiedBy = value;
            }
        }

        public bool IsNew
        {
            get
            {
                return isNew;
            }

            set
            {
                isNew = value;
            }
        }
        #endregion


        /// <summary>
        /// Leaves the strings null, both dates at DateTime.MinValue, precision and scale null, and
        /// both flags false.
        /// </summary>
        public MeasureViewModel() { }
 
        /// <summary>
        /// Each setter only stores its value, so the order of these assignments has no effect. A
        /// null entity throws NullReferenceException on the first read.
        /// </summary>
        public MeasureViewModel(DomainModels.CubeMeasure entity)
        {
            CreatedBy = entity.CreatedBy;
            CreatedDate = entity.CreatedDate;
            CubeID = entity.CubeID;
            DataType = entity.DataType;
            DataPrecision = entity.DataPrecision;
            DataScale = entity.DataScale;
            Description = entity.Description;
            FieldKey = entity.FieldKey;
            ID = entity.ID;
            IsAggregate = entity.IsAggregate;
            ModifiedBy = entity.ModifiedBy;
            ModifiedDate = entity.ModifiedDate;
            ParentId = entity.ParentId;
        }
    }
}
