/*
 * Pairs a list of data source trackings with a trigger postfix number that defaults to 1, plus an
 * IsTriggerCreated flag that starts false.
 */
using ORMModels.DomainModels;
using System.Collections.Generic;

namespace ORMModels.Views
{
    public class GroupedTrackingsByTableName
    {
        public List<OlapDataSourceTracking> Trackings { get; set; } = new();
        public int TriggerPostFix { get; set; } = 1;
        public GroupedTrackingsByTableName()
        {

        }
        /// <summary>
        /// Stores the given list itself rather than a copy, so later changes to that list show up
        /// here.
        /// </summary>
        public GroupedTrackingsByTableName(List<OlapDataSourceTracking> trackings, int triggerPostFix)
        {
            Trackings = trackings;
            TriggerPostFix = triggerPostFix;
        }

        /// <summary>
        /// For application use purpose only
        /// </summary>
        public bool IsTriggerCreated { get; set; }
    }
}
