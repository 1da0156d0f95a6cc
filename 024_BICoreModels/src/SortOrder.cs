/*
 * Sort order with NONE first, so unsorted is the default.
 */
namespace BICoreModels
{
    public enum SortOrder
    {
        NONE,
        ASC,
        DESC
    }
}
