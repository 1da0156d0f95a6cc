/*
 * Abstract base for cube folders: it stores the folder's cube link, description and audit fields,
 * and leaves the Children list to subclasses. The constructors chain from seven arguments to five
 * to the parameterless one, so each overload only adds fields.
 */
using System.Collections.Generic;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public abstract class CubeFolder: Entity<string>, IAggregateRoot
    {
        /// <summary>
        /// Abstract so each subclass chooses its own backing storage for the child ids.
        /// </summary>
        public abstract List<string> Children { get; set; }
        public string Description { get; set; } = string.Empty;

        public CubeFolder()
        {
            
        }

        public CubeFolder(string id, string cubeID, string description, System.DateTime modifiedDate, string modifiedBy)
            : this()
        {
            ID = id;
            CubeID = cubeID;
            Description = description;
            ModifiedBy = modifiedBy;
            ModifiedDate = modifiedDate;
        }

        /// <summary>
        /// The created fields are set after the chained call, so the five-argument form leaves
        /// CreatedDate at DateTime.MinValue and CreatedBy null.
        /// </summary>
        public CubeFolder(string id, string cubeID, string description, System.DateTime modifiedDate, string modifiedBy, System.DateTime createdDate, string createdBy)
            : this(id, cubeID, description, modifiedDate, modifiedBy)
        {
            CreatedDate = createdDate;
            CreatedBy = createdBy;
        }

        /// <summary>
        /// Reads and writes the inherited Id, so both names always hold the same value.
        /// </summary>
        public string ID
        {
            get => Id;
            set { Id = value; }
        }

        public string CubeID { get; set; }

        public System.DateTime CreatedDate { get; set; }

        public System.DateTime ModifiedDate { get; set; }

        public string CreatedBy { get; set; }

        public string ModifiedBy { get; set; }
    }
}
