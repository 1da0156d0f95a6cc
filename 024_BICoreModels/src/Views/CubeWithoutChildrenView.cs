/*
 * Describes a cube as an aggregate root keyed by a string id. It holds the cube's settings, audit
 * dates and last job status, and keeps the names of its slices, dimensions and measures as string
 * sets rather than child objects. ID forwards to the inherited Id. ID and the three set properties
 * refuse null through Asserter, so the sets start empty and stay non-null.
 */
using BICoreModels.DomainModel;
using System;
using System.Collections.Generic;

namespace BICoreModels.Views
{
    public class CubeWithoutChildrenView : Entity<string>, IAggregateRoot
    {
        /// <summary>
        /// The constructor is private, so outside code cannot create instances with new.
        /// </summary>
        private CubeWithoutChildrenView()
        {
        }

        /// <summary>
        /// A null value throws ArgumentNullException with this message as the parameter name and
        /// leaves Id unchanged.
        /// </summary>
        public string ID { get { return Id; } set { Asserter.AssertArgumentNotNull(value, "ID can not be null."); Id = value; } }

        public string Description { get; set; } = string.Empty;

        public DateTime CreatedDate { get; set; }

        public DateTime ModifiedDate { get; set; }

        public string CubeTableName { get; set; } = string.Empty;

        /// <summary>
        /// Defaults to SQL Server when not set.
        /// </summary>
        public DataSourceType DatabaseType { get; set; } = DataSourceType.SQLSERVER;

        public string CreatedBy { get; set; } = string.Empty;

        public string ModifiedBy { get; set; } = string.Empty;

        public string TimeZone { get; set; } = string.Empty;

        #region IOlapCubeChildWithoutChildrenView

        private HashSet<string> _slices = new HashSet<string>();
        /// <summary>
        /// The getter returns the live set, so callers can add or remove names in place without
        /// passing through the setter's null check.
        /// </summary>
        public HashSet<string> Slices
        {
            get
            {
                return _slices; 
            }
            set
            {
                Asserter.AssertArgumentNotNull(value, "Slices can not be null.");
                _slices = value;
            }
        }

        private HashSet<string> _dimensions = new HashSet<string>();
        public HashSet<string> Dimensions 
        {
            get
            {
                return _dimensions;
            }
            set 
            {
                Asserter.AssertArgumentNotNull(value, "Dimensions can not be null.");
                _dimensions = value;
            }
         }

        private HashSet<string> _measures = new HashSet<string>();
        public HashSet<string> Measures
        {
            get
            {
                return _measures;
            }
            set
            {
                Asserter.AssertArgumentNotNull(value, "Measures can not be null.");
                _measures = value;
            }
        }

        public int ScheduleCount { get; set; }

        public bool IsActive { get; set; }

        public bool DeactivateOnFailure { get; set; }

        public bool IsDescriptionCube { get; set; }

        public bool IsLoggingActive { get; set; }

        public bool IsNotContainingNull { get; set; }

        public bool UseColumnStore { get; set; }

        public bool DisableIndexDuringRefresh { get; set; }
        public DateTime? LastBuildStructureDate { get; set; }

        public DateTime? LastJobRunDate { get; set; }

        public OlapJobStatus LastJobRunStatus { get; set; }
        #endregion
    }
}
