/*
 * Holds the PERCENT and ROWS keywords as two alternatives.
 */
namespace BICoreModels
{
    public enum PERCENT_ROWS
    {
        PERCENT,
        ROWS
    }
}
