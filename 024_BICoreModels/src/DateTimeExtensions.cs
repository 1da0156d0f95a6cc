using System;
using BICoreModels.BusinessEntities;
using Shared.Objects;

namespace BICoreModels
{
    public static class DateTimeExtensions
    {
        public static DateTimeOffset? ApplyTimeZoneOffSet( DateTimeOffset? dateTime, string timeZoneID )
        {
            if ( dateTime != null )
            {
                // Redundant after the null check above but harmless; both test the same thing.
                if ( dateTime.HasValue )
                {
                    TimeZoneInfo userTimeZoneInfo = ResolveTimeZone( timeZoneID );
                    // The offset is taken for the instant of dateTime, so a date on the other
                    // side of a DST change gets the offset valid at that date. Example: a January
                    // date read in July in a zone at UTC-4 in summer is shown at -5.
                    return dateTime.Value.ToOffset( userTimeZoneInfo.GetUtcOffset( dateTime.Value ) );
                }
            }

            return null;
        }

        public static DateTimeOffset ApplyTimeZoneOffSet( DateTimeOffset dateTime, string timeZoneID )
        {
            TimeZoneInfo userTimeZoneInfo = ResolveTimeZone( timeZoneID );
            return dateTime.ToOffset( userTimeZoneInfo.GetUtcOffset( dateTime ) );
        }

        /// <summary>
        /// Returns null for a null or empty zone, so callers can tell "no zone" from a zero offset.
        /// </summary>
        public static double? GetDateTimeOffsetInMillseconds( string timeZone )
        {
            double? offsetTime = null;
            if ( !string.IsNullOrEmpty( timeZone ) )
            {
                TimeZoneInfo userTimeZoneInfo = ResolveTimeZone( timeZone );
                offsetTime = userTimeZoneInfo.GetUtcOffset( DateTime.UtcNow ).TotalMilliseconds;
            }

            return offsetTime;
        }

        /// <summary>
        /// Creates a datetimeoffset based of a datetime and a timespan.
        /// </summary>
        /// <param name="dateTime">Datetime value.</param>
        /// <param name="time">Timespan/Datetime containing the offset.</param>
        /// <returns></returns>
        public static DateTimeOffset? GetDateTimeOffSet( DateTime? dateTime, TimeSpan? time )
        {
            if ( dateTime.HasValue )
            {
                // time.Value throws when dateTime is set but time is null. DateTimeOffset also
                // throws if dateTime is UTC and the offset is not zero.
                DateTimeOffset inputTime = new DateTimeOffset( dateTime.Value, time.Value );
                return inputTime;
            }

            return null;
        }

        public static DateTimeOffset GetDateTimeOffSet(DateTime dateTime, TimeSpan time)
        {
            // Rebuilding the value from its parts drops milliseconds and the DateTime Kind, which
            // avoids the Kind-versus-offset mismatch exception.
            DateTimeOffset inputTime = new DateTimeOffset(dateTime.Year, dateTime.Month, dateTime.Day, dateTime.Hour, dateTime.Minute, dateTime.Second, time);
            return inputTime;
        }

        public static TimeZoneInfo ResolveTimeZone( string timeZoneId )
        {
            // Falls back to a default zone rather than throwing on an unknown ID, so bad IDs fail
            // quietly.
            return TimeZoneResolver.ResolveOrDefault( timeZoneId );
        }
    }
}
