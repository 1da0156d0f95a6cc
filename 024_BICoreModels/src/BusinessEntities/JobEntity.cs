/*
 * Describes a scheduled distribution job. It covers owner, status and scheduling, run-as settings,
 * multilingual description, subject and body, the action it performs, the e-mail recipients, its
 * trigger and its run history, plus a time zone id. The nullable fields mean "not set".
 */
using System;
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class JobEntity
    {
        public string Id { get; set; }   
        public StatusType Status { get; set; }
        public string Owner { get; set; }
        /// <summary>
        /// Nullable, so a job that has never run or has no schedule keeps null here, not an enum
        /// default.
        /// </summary>
        public ScheduleMode? ScheduleMode { get; set; }
        public DateTimeOffset? LastRunTime { get; set; }
        public RunResultType? LastRunResult { get; set; }
        public string CreatedBy { get; set; }
        public DateTimeOffset CreatedDate { get; set; }
        public bool? RunNow { get; set; }
        public bool IsRunAsEnabled { get; set; }
        public bool UseCustomName { get; set; }
        public string RunAsUserId { get; set; }
        public string CustomName { get; set; }

        public MultilangResourceEntity Description {get;set;}
        public MultilangResourceEntity Subject { get; set; }
        public MultilangResourceEntity Body { get; set; }
        public MultilangResourceEntity CustomTranslations { get; set; }
        public ActionEntity Action { get; set; }
        /// <summary>
        /// The three recipient lists start empty; History starts as null.
        /// </summary>
        public List<string> ToEmails { get; set; } = new List<string>();
        public List<string> CcEmails { get; set; } = new List<string>();
        public List<string> BccEmails { get; set; } = new List<string>();
        public TriggerEntity Trigger { get; set; }
        public List<HistoryEntity> History { get; set; }

        public string TimeZoneId { get; set; }

        /// <summary>
        /// True only when TimeZoneId starts with "Custom_UTC" by ordinal, case-sensitive
        /// comparison, for example "Custom_UTC+02:00" gives true, while "custom_utc+02:00" and null
        /// give false.
        /// </summary>
        public bool IsCustomTimeZone
        {
            get
            {
                return TimeZoneId != null && TimeZoneId.StartsWith("Custom_UTC", StringComparison.Ordinal);
            }
        }


    }
}
