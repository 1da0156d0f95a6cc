/*
 * Holds one scheduled job for a cube: its cron schedule, target environments, action, status, run
 * dates, time zone and active flag. It is an entity keyed by a string, and ID reads and writes the
 * inherited Id. The full constructor fills every field in one call. The parameterless constructor
 * keeps the defaults: empty strings, empty lists and a fixed time zone.
 */
using System;
using System.Collections.Generic;
using BICoreModels.DomainModel;

namespace BICoreModels.DomainModels
{
    public class OlapJob : Entity<string>, IAggregateRoot
    {
        /// <summary>
        /// Leaves CubeID and Description empty, Crons and Environments as new empty lists, and
        /// TimeZone at its default.
        /// </summary>
        public OlapJob() { }

        /// <summary>
        /// Stores the lists it is given as they are, without copying them. Passing null for crons
        /// or environments replaces the empty-list defaults with null.
        /// </summary>
        public OlapJob(string id, string cubeID, List<OlapCron> crons, List<string> environments, string description,
                         OlapScheduleType scheduleType, OlapJobAction action, OlapJobStatus status, DateTime? nextRunDate, DateTime? lastStartRunDate,
                         DateTime? lastEndRunDate, DateTime startDate, DateTime? endDate, string timeZone, bool isActive)
        {
            ID = id;
            CubeID = cubeID;
            Crons = crons;
            Environments = environments;
            Description = description;
            ScheduleType = scheduleType;
            Action = action;
            Status = status;
            NextRunDate = nextRunDate;
            LastStartRunDate = lastStartRunDate;
            LastEndRunDate = lastEndRunDate;
            StartDate = startDate;
            EndDate = endDate;
            TimeZone = timeZone;
            IsActive = isActive;
        }

        /// <summary>
        /// Goes through to the inherited Id, so either name reads and writes the same key.
        /// </summary>
        public string ID { get => Id; set => Id = value; }
        public string CubeID { get; set; } = string.Empty;
        public List<OlapCron> Crons { get; set; } = new List<OlapCron>();
        public List<string> Environments { get; set; } = new List<string>();
        public string Description { get; set; } = string.Empty;
        public OlapScheduleType ScheduleType { get; set; }
        public OlapJobAction Action { get; set; }
        public OlapJobStatus Status { get; set; }
        public DateTime StartDate { get; set; }
        public DateTime? EndDate { get; set; }
        public DateTime? NextRunDate { get; set; }
        public DateTime? LastStartRunDate { get; set; }
        public DateTime? LastEndRunDate { get; set; }
        public bool IsActive { get; set; }
        /// <summary>
        /// The default is a Windows time zone id string, used when no zone is supplied.
        /// </summary>
        public string TimeZone { get; set; } = "Dateline Standard Time";
    }
}
