/*
 * Classifies source column data types, with markers for no type, null and unsupported types, time
 * and date-time values with and without offset, and geography.
 */
namespace BICoreModels
{
    public enum DrataliaDataTypes
    {
        NONE,
        NULL,
        UNSUPPORTED,
        CHAR,
        NUMERIC,
        INTEGER,
        BOOLEAN,
        DATE,
        TIME,
        TIMEOFFSET,
        DATETIME,
        DATETIMEOFFSET,
        GEOGRAPHY,
        // Partial dates that 013 ProcessDAL maps to DateTime.
        YEAR,
        YEARMONTH,
        YEARMONTHDAY
    }
}
