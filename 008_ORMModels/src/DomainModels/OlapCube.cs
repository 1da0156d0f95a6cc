/*
 * Defines a cube: its table name, database type, build and logging flags, audit fields, and the id
 * sets of its slices, dimensions and measures. Three public constructors share a private empty
 * one. The shortest and the longest fill in a new GUID when id is null, while the one taking the
 * three sets assigns id as given. Writes to ID and to each set pass through
 * Asserter.AssertArgumentNotNull, and every set starts empty, so an object made without the sets
 * still has non-null collections.
 */
using System;
using System.Collections.Generic;
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class OlapCube: Entity<string>, IAggregateRoot
    {
        /// <summary>
        /// Private, so code outside the class must pass the full field list; the public
        /// constructors reach it through this().
        /// </summary>
        private OlapCube()
        {
        }

        public OlapCube(String id, string description, String cubeTableName, BICoreModels.DataSourceType databaseType, DateTime modifiedDate, string modifiedBy, bool isActive, bool deactivateOnFailure, DateTime? lastBuildStructureDate, bool isDescriptionCube, bool isLoggingActive, bool isNotContainingNull, bool disableIndexDuringRefresh, bool useColumnStore)
            :this()
        {
            // A null id becomes a new GUID in the default hyphenated 36-character form, unlike the
            // 32-digit "N" form used for mapping ids.
            ID = id??Guid.NewGuid().ToString();
            Description = description;
            DatabaseType = databaseType;
            CubeTableName = cubeTableName;
            ModifiedDate = modifiedDate;
            ModifiedBy = modifiedBy;
            IsActive = isActive;
            DeactivateOnFailure = deactivateOnFailure;
            LastBuildStructureDate = lastBuildStructureDate;
            IsDescriptionCube = isDescriptionCube;
            IsLoggingActive = isLoggingActive;
            IsNotContainingNull = isNotContainingNull;
            this.UseColumnStore = useColumnStore;
            this.DisableIndexDuringRefresh = disableIndexDuringRefresh;
        }

        /// <summary>
        /// Unlike the other public constructors, this one has no GUID fallback, so a null id goes
        /// straight to the ID setter's assertion. It also swaps in the caller's slice, dimension
        /// and measure sets instead of the empty defaults.
        /// </summary>
        public OlapCube(String id, string description, String cubeTableName, BICoreModels.DataSourceType databaseType, DateTime modifiedDate, string modifiedBy, HashSet<string> slices,
            HashSet<string> dimensions, HashSet<string> measures, bool isActive, bool deactivateOnFailure, DateTime? lastBuildStructureDate, 
            bool isDescriptionCube, bool isLoggingActive, bool isNotContainingNull, bool disableIndexDuringRefresh, bool useColumnStore)
            :this()
        {
            this.ID = id;
            this.Description = description;
            this.DatabaseType = databaseType;
            this.CubeTableName = cubeTableName;
            this.ModifiedDate = modifiedDate;
            this.ModifiedBy = modifiedBy;
            this.Slices = slices;
            this.Dimensions = dimensions;
            this.Measures = measures;
            this.IsActive = isActive;
            this.DeactivateOnFailure = deactivateOnFailure;
            this.LastBuildStructureDate = lastBuildStructureDate;
            this.IsDescriptionCube = isDescriptionCube;
            this.IsLoggingActive = isLoggingActive;
            this.IsNotContainingNull = isNotContainingNull;
            this.UseColumnStore = useColumnStore;
            this.DisableIndexDuringRefresh = disableIndexDuringRefresh;
        }

        /// <summary>
        /// Chains to the first constructor, so it gets that constructor's GUID fallback, then adds
        /// the created fields. The other two constructors leave CreatedBy empty and CreatedDate at
        /// DateTime.MinValue.
        /// </summary>
        public OlapCube(String id, string description, String cubeTableName, BICoreModels.DataSourceType databaseType, DateTime modifiedDate, string modifiedBy,
            bool isActive, bool deactivateOnFailure, DateTime? lastBuildStructureDate, DateTime createdDate, string createdBy, 
            bool isDescriptionCube, bool isLoggingActive, bool isNotContainingNull, bool disableIndexDuringRefresh, bool useColumnStore): this(id,description,cubeTableName,databaseType,modifiedDate,modifiedBy,isActive,deactivateOnFailure,lastBuildStructureDate, isDescriptionCube, isLoggingActive, isNotContainingNull, disableIndexDuringRefresh, useColumnStore)
        {
            CreatedBy = createdBy;
            CreatedDate = createdDate;
        }

        private bool _isNotContainingNull;
        private bool _useColumnStore;
        private bool _disableIndexDuringRefresh = false;
        private DateTime? _lastBuildStructureDate;
        public string ID 
        { 
            get => Id;
            set
            {
                // Runs for the constructors' assignments too, so the second constructor's id is
                // checked here, while the first constructor never passes null.
                Asserter.AssertArgumentNotNull(value, "ID can not be null.");
                Id = value;
            }
        }
        public string Description { get; set; } = string.Empty;
        public string CubeTableName { get; set; } = string.Empty;
        public DataSourceType DatabaseType { get; set; } = DataSourceType.SQLSERVER;
        public DateTime CreatedDate { get; set; }
        public DateTime ModifiedDate { get; set; }
        /// <summary>
        /// Kept as a set with the default ordinal, case-sensitive string comparison, so adding the
        /// same slice id twice stores it once.
        /// </summary>
        private HashSet<string> _slices = new HashSet<string>();
        public HashSet<string> Slices
        {
            get => _slices;
            set
            {
                Asserter.AssertArgumentNotNull(value, "Slices can not be null.");
                _slices = value;
            }
        }
        private HashSet<string> _dimensions = new HashSet<string>();
        public HashSet<string> Dimensions
        {
            get => _dimensions;
            set
            {
                Asserter.AssertArgumentNotNull(value, "Dimensions can not be null.");
                _dimensions = value;
            }
        }
        private HashSet<string> _measures = new HashSet<string>();
        public HashSet<string> Measures
        {
            get => _measures;
            set
            {
                Asserter.AssertArgumentNotNull(value, "Measures can not be null.");
                _measures = value;
            }
        }
        /// <summary>
        /// CreatedBy and ModifiedBy default to empty strings rather than null, but any constructor
        /// argument, null included, replaces them.
        /// </summary>
        public string CreatedBy { get; set; } = string.Empty;
        public string ModifiedBy { get; set; } = string.Empty;
        public bool IsActive { get; set; }
        /// <summary>
        /// Defaults to true, but each public constructor overwrites it with its argument.
        /// </summary>
        public bool DeactivateOnFailure { get; set; } = true;
        public bool IsDescriptionCube { get; set; }
        public bool IsLoggingActive { get; set; }
        public bool IsNotContainingNull
        {
            get
            {
                return _isNotContainingNull;
            }
            set 
            {
                _isNotContainingNull = value;
            }
        }
        public bool UseColumnStore
        {
            get
            {
                return _useColumnStore;
            }
            set
            {
                _useColumnStore = value;
            }
        }

        public bool DisableIndexDuringRefresh
        {
            get
            {
                return _disableIndexDuringRefresh;
            }
            set
            {
                _disableIndexDuringRefresh = value;
            }
        }

        /// <summary>
        /// Nullable, so a constructor can pass null here, whereas CreatedDate and ModifiedDate
        /// always hold a value.
        /// </summary>
        public DateTime? LastBuildStructureDate
        {
            get
            {
                return _lastBuildStructureDate;
            }
            set
            {
                _lastBuildStructureDate = value;
            }
        }
    }
}
