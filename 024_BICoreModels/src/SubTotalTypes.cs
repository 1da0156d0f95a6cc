/*
 * Subtotal aggregations numbered 0 to 9, with ON_CALCUL set apart at 20, so values 10 to 19 name
 * no member.
 */
namespace BICoreModels
{
    public enum SubTotalTypes
    {
        NONE = 0,
        SUM = 1,
        MIN = 2,
        MAX = 3,
        COUNT = 4,
        AVG = 5,
        COUNT_DISTINCT = 6,
        FIRST_VALUE = 7,
        LAST_VALUE = 8,
        PERCENTAGE_OF_TOTAL = 9,
        ON_CALCUL = 20
    }
}
