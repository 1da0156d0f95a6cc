/*
 * Describes a cube for display: its table, database type, counts, build and job run state, flags
 * and time zone, and it computes the job and server UTC offsets in milliseconds.
 */
using System;

namespace BICoreModels.ViewModels
{
    public class OlapCubeViewModel
    {
        public OlapCubeViewModel()
        {
        }

        public string ID { get; set; }
        public string Description { get; set; }
        public string CubeTableName { get; set; }
        public DataSourceType DataBaseType { get; set; }
        public int? NumberOfSlices { get; set; }
        public int? NumberOfMeasures { get; set; }
        public int? NumberOfDimensions { get; set; }
        public bool IsNew { get; set; }
        public DateTime ModifiedDate { get; set; }
        public string ModifiedBy { get; set; }
        public bool HasSchedules { get; set; }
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
        public string TranslatedLastJobRunStatus { get; set; }
        public string TimeZone { get; set; }
        /// <summary>
        /// Worked out again on every read from the TimeZone string. The result is nullable.
        /// </summary>
        public double? JobTimeZoneOffSet => DateTimeExtensions.GetDateTimeOffsetInMillseconds(TimeZone);
        /// <summary>
        /// Uses the server's local zone at the current UTC moment, so daylight saving in force now
        /// is included. For example, a server at UTC+2 gives 2 × 3,600,000 = 7,200,000.
        /// </summary>
        public double ServerTimeZoneOffSet => TimeZoneInfo.Local.GetUtcOffset(DateTime.UtcNow).TotalMilliseconds;
    }
}
