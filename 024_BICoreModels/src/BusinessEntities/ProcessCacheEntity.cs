/*
 * Holds a process cache schedule: an interval type alongside day, week, minute, time and date
 * values; Days starts empty and the rest take their type defaults.
 */
using System;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class ProcessCacheEntity : IProcessCache
    {
        public string Days { get; set; } = string.Empty;

        public ProcessCacheEntity()
        {

        }
        public IntervalType Interval { get; set; }

        public DateTime Time { get; set; }

        public int DayInMonth { get; set; }

        public int Minute { get; set; }

        public int DayInWeek { get; set; }

        public int WeekInMonth { get; set; }

        public DateTime Date { get; set; }
    }
}
