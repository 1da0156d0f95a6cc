/*
 * SQL window functions: aggregates, then ranking, distribution and offset functions; NONE is -1,
 * so a default-initialized value is SUM (0), not NONE.
 */
namespace BICoreModels
{
    public enum WindowFunctionTypes
    {
        NONE = -1,
        SUM = 0,
        AVG = 1,
        COUNT = 2,
        MIN = 3,
        MAX = 4,
        STDEV = 5,
        STDEVP = 6,
        VAR = 7,
        VARP = 8,
        ROW_NUMBER = 9,
        RANK = 10,
        DENSE_RANK = 11,
        NTILE_4 = 12,
        NTILE_100 = 13,
        LAG = 14,
        LEAD = 15,
        FIRST_VALUE = 16,
        LAST_VALUE = 17,
        CUME_DIST = 18,
        PERCENT_RANK = 19
    }
}
