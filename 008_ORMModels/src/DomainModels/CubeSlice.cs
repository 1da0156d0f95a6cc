/*
 * Describes a slice of a cube: its parent, main-slice and reload flags, record count, audit fields
 * and the set of dimensions it covers. The constructors form a chain of nine, ten and twelve
 * arguments. Each calls the shorter one first and then sets only its extra fields.
 */
using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class CubeSlice: Entity<string>, IAggregateRoot
    {
        private string _createdBy;
        public string ID { get => Id;
            set
            {
                // Every write to ID, including the ones in the constructors, goes through
                // Asserter.AssertArgumentNotNull before Id is updated.
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                Id = value;
            }
        }
        public string CubeID { get; set; } 
        public string Description { get; set; } = string.Empty;
        public bool IsMainSlice { get; set; } 
        public string ParentID { get; set; } 
        /// <summary>
        /// Held as a long, so counts above int.MaxValue, 2,147,483,647, still fit.
        /// </summary>
        public long RecordCount { get; set; }
        public bool ReloadSlice { get; set; }
        public DateTime CreatedDate { get; set; }
        public DateTime ModifiedDate { get; set; }
        public string CreatedBy {
            get
            {
                return _createdBy;
            }
            set
            {
                _createdBy = value;
            }
        }
        public string ModifiedBy { get; set; }
        /// <summary>
        /// Starts as an empty set; the ten- and twelve-argument constructors replace it with the
        /// caller's set as given, with no null check.
        /// </summary>
        public HashSet<CubeDimensionForSlice> Dimensions { get; set; } = new HashSet<CubeDimensionForSlice>();
        public CubeSlice()
        {
        }

        public CubeSlice(String id, string cubeID, String description, bool isMainSlice, string parentID, long recordCount, bool reloadSlice, DateTime modifiedDate, string modifiedBy)
            : this()
        {
            ID = id;
            CubeID = cubeID;
            Description = description;
            IsMainSlice = isMainSlice;
            ParentID = parentID;
            RecordCount = recordCount;
            ReloadSlice = reloadSlice;
            ModifiedDate = modifiedDate;
            // This form leaves CreatedDate at DateTime.MinValue, CreatedBy null and Dimensions as
            // the empty set.
            ModifiedBy = modifiedBy;
        }

        public CubeSlice(String id, string cubeID, String description, bool isMainSlice, string parentID, long recordCount, bool reloadSlice, DateTime modifiedDate, string modifiedBy, HashSet<CubeDimensionForSlice> dimensions)
            : this(id, cubeID, description, isMainSlice, parentID, recordCount, reloadSlice, modifiedDate, modifiedBy)
        {
            Dimensions = dimensions;
        }

        public CubeSlice(String id, string cubeID, String description, bool isMainSlice, string parentID, long recordCount, bool reloadSlice, DateTime modifiedDate, string modifiedBy, HashSet<CubeDimensionForSlice> dimensions, DateTime createdDate, string createdBy)
            : this(id, cubeID, description, isMainSlice, parentID, recordCount, reloadSlice, modifiedDate, modifiedBy,dimensions)
        {
            CreatedDate = createdDate;
            CreatedBy = createdBy;
        }
    }
}
