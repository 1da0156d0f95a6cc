/*
 * Turns schedule enum values into comma-separated text, expanding each All member into its full
 * list.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using Shared.Objects;

namespace BICoreModels
{
    public static class EnumExtensions
    {
        /// <summary>
        /// All becomes the twelve month names in calendar order, joined by commas with no spaces;
        /// any other value gives its enum name, or its number if the value is undefined.
        /// </summary>
        public static string EnumToString(this Months months)
        {
            if (months == BICoreModels.Months.All)
            {
                return "January,February,March,April,May,June,July,August,September,October,November,December";
            }
            else
            {
                return months.ToString();
            }
            
        }
        /// <summary>
        /// All becomes the seven day names starting on Monday.
        /// </summary>
        public static string EnumToString(this WeekDays weekdays )
        {
            if ( weekdays == BICoreModels.WeekDays.All )
            {
                return "Monday,Tuesday,Wednesday,Thursday,Friday,Saturday,Sunday";
            }
            else
            {
                return weekdays.ToString();
            }

        }
        /// <summary>
        /// All becomes the five ordinals, ending with Last rather than Fifth.
        /// </summary>
        public static string EnumToString(this DaysOrdinal daysordinal)
        {
            if ( daysordinal == BICoreModels.DaysOrdinal.All )
            {
                return "First,Second,Third,Fourth,Last";
            }
            else
            {
                return daysordinal.ToString();
            }

        }
        /// <summary>
        /// All becomes 32 entries, D1 through D31 followed by DLast.
        /// </summary>
        public static string EnumToString(this Days days)
        {
            if ( days == BICoreModels.Days.All )
            {
                return "D1,D2,D3,D4,D5,D6,D7,D8,D9,D10,D11,D12,D13,D14,D15,D16,D17,D18,D19,D20,D21,D22,D23,D24,D25,D26,D27,D28,D29,D30,D31,DLast";
            }
            else
            {
                return days.ToString();
            }

        }
    }
}
