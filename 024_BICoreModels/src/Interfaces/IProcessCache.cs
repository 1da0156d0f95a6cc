/*
 * Cache schedule settings: an IntervalType plus time, date, days string, day-in-month,
 * day-in-week, week-in-month and minute values.
 */
namespace BICoreModels.Interfaces
{
    using System;
    using BICoreModels.Enums;

    public interface IProcessCache
    {
        IntervalType Interval { get; set; }

        DateTime Time { get; set; }

        string Days { get; set; }

        int DayInMonth { get; set; }

        int DayInWeek { get; set; }

        int WeekInMonth { get; set; }

        int Minute { get; set; }

        DateTime Date { get; set; }
    }
}
