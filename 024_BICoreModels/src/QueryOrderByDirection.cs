/*
 * Sort direction of a query ORDER BY: ascending or descending.
 */
namespace BICoreModels
{
    public enum QueryOrderByDirection
    {
        Ascending,
        Descending
    }
}
