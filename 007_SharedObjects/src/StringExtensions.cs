using System;
using System.Collections.Generic;
using System.Linq;

namespace Shared.Objects
{
    public static class StringExtensions
    {
        /// <summary>
        /// Example: ["a", "b"] gives 'a','b'; an empty list gives an empty string.
        /// </summary>
        public static string JoinWithSingleQuotes(List<string> strings)
        {
            if (strings == null)
            {
                throw new ArgumentNullException(nameof(strings));
            }

            string result = string.Empty;

            foreach (string s in strings)
            {
                result = string.Concat(result, "'", s, "'" + ",");
            }

            // Drops the trailing comma added by the loop; skipped when the list was empty.
            if (result.Length > 0)
            {
                result = result.Remove(result.Length - 1);
            }

            return result;
        }

        /// <summary>
        /// Returns null if either argument is null. The offset is the zone's offset at the given
        /// moment, so a date on the other side of a daylight-saving change gets its own
        /// offset.
        /// </summary>
        public static DateTimeOffset? ApplyTimeZoneOffSet(DateTimeOffset? dateTime, string timeZoneID)
        {
            if (dateTime.HasValue && timeZoneID != null)
            {
                var timeZone = TimeZoneInfo.FindSystemTimeZoneById(timeZoneID);

                return dateTime.Value.ToOffset(timeZone.GetUtcOffset(dateTime.Value));
            }

            return null;
        }

        public static DateTimeOffset ApplyTimeZoneOffSet(DateTimeOffset dateTime, string timeZoneID)
        {
            var timeZone = TimeZoneInfo.FindSystemTimeZoneById(timeZoneID);

            return dateTime.ToOffset(timeZone.GetUtcOffset(dateTime));
        }

        /// <summary>
        /// time must have a value whenever dateTime does, or time.Value throws.
        /// </summary>
        public static DateTimeOffset? GetDateTimeOffSet(DateTime? dateTime, TimeSpan? time)
        {
            if (dateTime.HasValue)
            {
                return new DateTimeOffset(dateTime.Value, time.Value);
            }

            return null;
        }

        public static string ReturnNullIfEmpty(this string str)
        {
            return string.IsNullOrEmpty(str) ? null : str;
        }

        public static void ThrowIfIsNullOrEmpty(this string str, string parameterName)
        {
            if (string.IsNullOrEmpty(str))
            {
                // An empty string is also reported as ArgumentNullException.
                throw new ArgumentNullException(parameterName);
            }
        }

        public static bool GetBooleanFromYes(string yesOrNo)
        {
            // Null, or anything other than "yes" in any case, gives false.
            return string.Equals(yesOrNo, "yes", StringComparison.OrdinalIgnoreCase);
        }

        public static bool ContainsUnicodeCharacter(this string input)
        {
            // Any character above 255, outside Latin-1, counts.
            return input.Any(c => c > 255);
        }

        /// <summary>
        /// Given a string value tries to parse a Boolean value from it and useses a default value if that fails
        /// </summary>
        /// <param name="source">The string value to extend from</param>
        /// <param name="default">The default value to use if the parse is not successful</param>
        public static bool GetBooleanOrDefault(this string source, bool @default=false)
        {
            bool result = false;
            // Accepts "true" or "false" in any case; null, "1" or "yes" return the default.
            if (Boolean.TryParse(source, out result))
            {
                return result;
            }
            return @default;
        }

    }
}
