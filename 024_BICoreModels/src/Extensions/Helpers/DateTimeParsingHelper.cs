/*
 * Converts text to a DateTime, trying fixed formats in the CaltetixDefaultCulture first and then
 * the process's current culture as a fallback.
 */
using System;
using Shared.Objects;
using BICoreModels.Interfaces;

namespace BICoreModels.Extensions.Helpers
{
    public static class DateTimeParsingHelper
    {
        /// <summary>
        /// The order of the formats does not matter to TryParseExact; HH is the 24-hour field.
        /// </summary>
        static readonly string[] DateTypeFormats = new [] { "yyyy-MM-dd", "yyyyMMdd", "yyyy-MM-ddTHH:mm:ss.fffZ", "MM/dd/yyyy" };

        public static bool TryParseStringToDate(string value, string formatValueType, out DateTime dateTimeValue)
        {
            // The GlobalVariable type is read day-first, so 05/03 with a four-digit year gives 5
            // March here but May 3 through the MM/dd/yyyy format below.
            if (formatValueType == "GlobalVariable")
            {
                return DateTime.TryParseExact(value, "dd/MM/yyyy", CultureSettings.CaltetixDefaultCulture, System.Globalization.DateTimeStyles.None, out dateTimeValue) || DateTime.TryParse(value, out dateTimeValue);
            }

            return DateTime.TryParseExact(value, DateTypeFormats, CultureSettings.CaltetixDefaultCulture, System.Globalization.DateTimeStyles.None, out dateTimeValue) || DateTime.TryParse(value, out dateTimeValue);
        }
    }
}
