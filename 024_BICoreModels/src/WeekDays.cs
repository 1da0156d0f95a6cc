/*
 * Flag set of weekdays, Monday 1 through Sunday 64; All is -1, setting every bit.
 */
using System;

namespace BICoreModels
{
    [Flags]
    public enum WeekDays
    {
        None = 0,
        Monday = 1,
        Tuesday = 2,
        Wednesday = 4,
        Thursday = 8,
        Friday = 16,
        Saturday = 32,
        Sunday = 64,
        All = -1
    }
}
