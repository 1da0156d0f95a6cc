using System;
using System.Globalization;
using System.Text.RegularExpressions;
using TimeZoneConverter;

namespace Shared.Objects
{
    public static class TimeZoneResolver
    {
        /// <summary>
        /// Resolves a standard ID or a custom ID created with the fomat Custom_UTC(-/+ offset).
        /// Es. '-08:00' or '+10:00'
        /// </summary>
        /// <returns>The resolved TimeZoneInfo</returns>
        /// <exception cref="TimeZoneNotFoundException">If the time zone was not resolved</exception>
        public static TimeZoneInfo Resolve(string timeZoneId)
        {
            // Only Resolve rejects null. TryResolve and ResolveOrDefault treat null or whitespace
            // as unresolved.
            if (timeZoneId == null)
                throw new ArgumentNullException(nameof(timeZoneId));

            if (TryResolve(timeZoneId, out TimeZoneInfo timeZone))
                return timeZone;

            throw new TimeZoneNotFoundException($"Time zone '{timeZoneId}' was not found.");
        }

        /// <summary>
        /// Resolves a standard ID or a custom ID created with the fomat Custom_UTC(-/+ offset).
        /// Es. '-08:00' or '+10:00'
        /// <br />
        /// This method does not try or expect to throw exceptions.
        /// </summary>
        /// <returns>
        /// The resolved TimeZoneInfo or TimeZoneInfo.Utc if the specified time was not resolved.
        /// </returns>
        public static TimeZoneInfo ResolveOrDefault(string timeZoneId)
        {
            if (TryResolve(timeZoneId, out TimeZoneInfo timeZone))
                return timeZone;

            return TimeZoneInfo.Utc;
        }

        /// <summary>
        /// Resolves a standard ID or a custom ID created with the fomat Custom_UTC(-/+ offset).
        /// Es. '-08:00' or '+10:00'.
        /// <br />
        /// This method does not try or expect to throw exceptions.
        /// </summary>
        /// <returns>
        /// True if the time zone was resolved; otherwise false.
        /// </returns>
        public static bool TryResolve(string timeZoneId, out TimeZoneInfo timeZone)
        {
            if (string.IsNullOrWhiteSpace(timeZoneId))
            {
                timeZone = null;
                return false;
            }

            // Custom ids are tried first, so a "Custom_UTC..." id never reaches TZConvert, which
            // accepts both Windows and IANA ids.
            return TryCreateCustomTimeZone(timeZoneId, out timeZone) ||
                   TZConvert.TryGetTimeZoneInfo(timeZoneId, out timeZone);
        }

        private static bool TryCreateCustomTimeZone(string timeZoneId, out TimeZoneInfo timeZone)
        {
            timeZone = null;

            // Example: "Custom_UTC+05:30" captures "+05:30", and "Custom_UTC-8:00" captures
            // "-8:00".
            Match match = _customTimeZoneRegex.Match(timeZoneId);

            if (!match.Success)
                return false;

            string sign = match.Groups[1].Value;

            // TimeSpan.TryParse accepts a leading minus but not a plus, so the plus is removed.
            if (sign[0] == '+')
                sign = sign.Substring(1);

            if (!TimeSpan.TryParse(sign, CultureInfo.InvariantCulture, out TimeSpan offset))
                return false;

            // Keeps offsets within ±14 hours. "Custom_UTC+15:00" matches the pattern but is
            // rejected here.
            if (offset < TimeSpan.FromHours(-14) || offset > TimeSpan.FromHours(14))
                return false;

            // The id is also the display and standard name. The zone has no daylight-saving rules,
            // so its offset never changes.
            timeZone = TimeZoneInfo.CreateCustomTimeZone(timeZoneId, offset, timeZoneId, timeZoneId);

            return true;
        }

        /// <summary>
        /// One or two hour digits and minutes 00 to 59, and the whole id must match.
        /// </summary>
        private static readonly Regex _customTimeZoneRegex = new Regex(@"^Custom_UTC([+-]\d{1,2}:[0-5]\d)$",
            RegexOptions.Compiled | RegexOptions.CultureInvariant);
    }
}
