/*
 * A job as sent to and from the client. It can be built from an OlapJobView or from the OlapJob
 * entity, and both constructors copy the same fields. Each one builds a new Environments list and
 * turns every cron into an OlapCronViewModel, so this model's lists are not shared with its
 * source. IsNew is left false by both constructors and has to be set by the caller. The default
 * TimeZone is the same as OlapJob's.
 */
using BICoreModels.Views;
using System;
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class OlapJobViewModel
    {
        public OlapJobViewModel() { }

        /// <summary>
        /// A null view, or null Environments or Crons in it, throws when the loops read them.
        /// </summary>
        public OlapJobViewModel(OlapJobView view)
        {
            ID = view.ID;
            CubeID = view.CubeID;
            Description = view.Description;
            Environments = view.Environments;
            ScheduleType = view.ScheduleType;
            Action = view.Action;
            Status = view.Status;
            NextRunDate = view.NextRunDate;
            LastEndRunDate = view.LastEndRunDate;
            LastStartRunDate = view.LastStartRunDate;
            StartDate = view.StartDate;
            EndDate = view.EndDate;
            TimeZone = view.TimeZone;
            IsActive = view.IsActive;
            // Replaces the list assigned above with a new one that gets a copy of each
            // environment, so adding here does not change the view's list.
            Environments = new List<string>();

            foreach (var view2 in view.Environments)
            {
                Environments.Add(view2);
            }

            // Each cron is wrapped in its own OlapCronViewModel, keeping the source's order.
            Crons = new List<OlapCronViewModel>();

            foreach (var viewCron in view.Crons)
            {
                Crons.Add(new OlapCronViewModel(viewCron));
            }
        }

        /// <summary>
        /// Copies the same fields as the view constructor. Null entity lists throw in the loops
        /// below.
        /// </summary>
        public OlapJobViewModel(DomainModels.OlapJob entity)
        {
            ID = entity.ID;
            CubeID = entity.CubeID;
            Description = entity.Description;
            Environments = entity.Environments;
            ScheduleType = entity.ScheduleType;
            Action = entity.Action;
            Status = entity.Status;
            NextRunDate = entity.NextRunDate;
            LastStartRunDate = entity.LastStartRunDate;
            LastEndRunDate = entity.LastEndRunDate;
            StartDate = entity.StartDate;
            EndDate = entity.EndDate;
            TimeZone = entity.TimeZone;
            IsActive = entity.IsActive;
            // A fresh list holds copies of the entity's environments, so the entity's list is not
            // aliased.
            Environments = new List<string>();

            foreach (var view2 in entity.Environments)
            {
                Environments.Add(view2);
            }

            Crons = new List<OlapCronViewModel>();

            foreach (var oCron in entity.Crons)
            {
                Crons.Add(new OlapCronViewModel(oCron));
            }
        }

        public string ID { get; set; }
        public string CubeID { get; set; }
        public List<OlapCronViewModel> Crons { get; set; }
        public List<string> Environments { get; set; }
        public string Description { get; set; }
        public OlapScheduleType ScheduleType { get; set; }
        public OlapJobAction Action { get; set; }
        public OlapJobStatus Status { get; set; }
        /// <summary>
        /// The date properties are virtual, so subclasses can change how they are read or stored.
        /// </summary>
        public virtual DateTime StartDate { get; set; }
        public virtual DateTime? EndDate { get; set; }
        public virtual DateTime? NextRunDate { get; set; }
        public virtual DateTime? LastStartRunDate { get; set; }
        public virtual DateTime? LastEndRunDate { get; set; }
        public bool IsActive { get; set; }
        public bool IsNew { get; set; }
        public string TimeZone { get; set; } = "Dateline Standard Time";
    }
}
