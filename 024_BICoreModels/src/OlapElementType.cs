/*
 * Splits OLAP elements into measures and dimensions.
 */
namespace BICoreModels
{
    public enum OlapElementType
    {
        Measures,
        Dimensions
    }
}
