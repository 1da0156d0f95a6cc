/*
 * Describes one dimension of a cube: its data type, precision, scale, parent and audit fields,
 * plus an ordered list of slices held as CubeSliceForDimension child records. The dimension's
 * string key is exposed as ID and stored in the base Id. Each slice carries the dimension id
 * through an Insight.Database ParentRecordId attribute, so child rows can be attached to their
 * parent dimension.
 */
using BICoreModels.DomainModel;

using Insight.Database;

using System;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class CubeDimension : Entity<string>, IAggregateRoot
    {
        public CubeDimension()
        {
        }

        /// <summary>
        /// Every field, ParentId included, takes the argument as given, so passing null here
        /// replaces the "-1" default.
        /// </summary>
        public CubeDimension(string id, string cubeID, string description, string fieldKey, string dataType, int? dataPrecision, int? dataScale, string parentId, bool isDescription, DateTime modifiedDate, string modifiedBy, string createdBy, DateTime createdDate)
        {
            this.ID = id;
            CubeID = cubeID;
            Description = description;
            FieldKey = fieldKey;
            DataType = dataType;
            DataPrecision = dataPrecision;
            DataScale = dataScale;
            ParentId = parentId;
            IsDescription = isDescription;
            ModifiedDate = modifiedDate;
            ModifiedBy = modifiedBy;
            CreatedBy = createdBy;
            CreatedDate = createdDate;
        }

        public string ID { get {return base.Id;}
                           set { base.Id = value; }
        }
        public string CubeID { get; set; }
        public string Description { get; set; } = string.Empty;
        public string FieldKey { get; set; } = string.Empty;

        /// <summary>
        /// The parent id defaults to "-1" for instances built with the parameterless constructor.
        /// </summary>
        private string _parentId = "-1";
        public string ParentId { get => _parentId; set => _parentId = value; }
        public DateTime CreatedDate { get; set; }
        public DateTime ModifiedDate { get; set; }
        public string CreatedBy { get; set; }
        public string ModifiedBy { get; set; }
        public string DataType { get; set; }
        public int? DataPrecision { get; set; }
        public int? DataScale { get; set; }
        public bool IsDescription { get; set; }

        
        /// <summary>
        /// Starts as an empty list so callers can add slices without a null check.
        /// </summary>
        public List<CubeSliceForDimension> Slices { get; set; } = new();

    }


    public class CubeSliceForDimension
    {
        private CubeSliceForDimension(){}
        public CubeSliceForDimension(string sliceID, int order)
        {
            this.SliceID = sliceID;
            this.Order = order;
        }

        public string SliceID { get; set; }
        [ParentRecordId]
        public string DimensionID { get; set; }
        public int Order { get; set; }
    }
}
