/*
 * Holds one cube measure's definition: field key, data type with optional precision and scale,
 * aggregate flag, parent id and audit fields. The full constructor chains to the empty one and
 * then overwrites every property, so the defaults below apply only to objects built with the
 * parameterless form.
 */
using System;
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class CubeMeasure : Entity<string>, IAggregateRoot
    {
        /// <summary>
        /// Backs ParentId, so an object built without the full constructor reports "-1" as its
        /// parent.
        /// </summary>
        private string _parentId = "-1";
        /// <summary>
        /// Reads and writes the inherited Id, so both names always hold the same value.
        /// </summary>
        public string ID { get => Id; 
            set => Id = value;}

        public string CubeID { get; set; }
        public string Description { get; set; } = string.Empty;
        public string FieldKey { get; set; } = string.Empty;
        public string DataType { get; set; } = string.Empty;
        public int? DataPrecision { get; set; } 
        public int? DataScale { get; set; }
        public bool IsAggregate { get; set; } 
        public DateTime CreatedDate { get; set; }
        public System.DateTime ModifiedDate { get; set; }
        public string CreatedBy { get; set; }
        public string ModifiedBy { get; set; }
        public string ParentId
        {
            get => _parentId; 
            set
            {
                _parentId = value;
            }
        }

        public CubeMeasure()
        {
        }

        public CubeMeasure(String id, string cubeID, String description, String fieldKey, string dataType, Nullable<int> dataPrecision, Nullable<int> dataScale, bool isAggregate, string parentId, DateTime modifiedDate, string modifiedBy, string createdBy, DateTime createdDate)
            : this()
        {
            ID = id;
            CubeID = cubeID;
            Description = description;
            FieldKey = fieldKey;
            DataType = dataType;
            DataPrecision = dataPrecision;
            DataScale = dataScale;
            IsAggregate = isAggregate;
            ModifiedDate = modifiedDate;
            ModifiedBy = modifiedBy;
            // The setter stores any value as given, so a null parentId replaces the "-1" default
            // with null.
            ParentId = parentId;
            CreatedBy = createdBy;
            CreatedDate = createdDate;
        }
    }
}
