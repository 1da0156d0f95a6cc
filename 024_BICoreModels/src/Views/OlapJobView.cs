/*
 * Describes a scheduled cube job: its cron list, target environments, schedule type, action,
 * status, run dates, time zone and active flag.
 */
using System;
using System.Collections.Generic;

namespace BICoreModels.Views
{
    public class OlapJobView
    {
        public string ID { get; set; }
        public string CubeID { get; set; }
        /// <summary>
        /// Crons and Environments have no initializer, so they stay null until assigned.
        /// </summary>
        public List<OlapCronView> Crons { get; set; }
        public List<string> Environments { get; set; }
        public string Description { get; set; }
        public OlapScheduleType ScheduleType { get; set; }
        public OlapJobAction Action { get; set; }
        public OlapJobStatus Status { get; set; }
        /// <summary>
        /// Only StartDate is non-nullable; every other date may be null.
        /// </summary>
        public DateTime? NextRunDate { get; set; } = null;
        public DateTime? LastStartRunDate { get; set; }
        public DateTime? LastEndRunDate { get; set; } = null;
        public DateTime StartDate { get; set; }
        public DateTime? EndDate { get; set; } = null;
        public string TimeZone { get; set; }
        public bool IsActive { get; set; }
    }
}
