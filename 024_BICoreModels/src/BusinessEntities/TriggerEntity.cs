/*
 * Holds the schedule of a job trigger: start and expiry, recurrence type, time window, interval
 * values, and week-day, month, day or ordinal-day selections. Nullable fields mean "not used by
 * this recurrence".
 */
using System;

namespace BICoreModels.BusinessEntities
{
    public class TriggerEntity
    {
        public bool Expires { get; set; }
        public DateTimeOffset? ExpireDate { get; set; }
        public DateTimeOffset? NextRunTime { get; set; }
        public RecurrenceType RecurrenceType { get; set; }

        /// <summary>
        /// Not nullable, unlike the other schedule fields, so an unset start reads as the default
        /// DateTimeOffset.
        /// </summary>
        public DateTimeOffset StartDate { get; set; }
        public bool IsInterval { get; set; }
        public DateTimeOffset FromTime { get; set; }
        public DateTimeOffset? ToTime { get; set; }
        public int? Tick { get; set; }
        public int? Every { get; set; }
        public WeekDays? WeekDays { get; set; }
        public Months? Months { get; set; }
        public Days? Days { get; set; }
        public bool IsDaysOrdinal { get; set; }
        public DaysOrdinal? DaysOrdinal { get; set; }
        public WeekDays? OnDays { get; set; }
    }
}
