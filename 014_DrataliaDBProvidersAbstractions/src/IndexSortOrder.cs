/*
 * Index sort direction; Unspecified is explicitly 0, the default.
 */
namespace Dratalia.DBProviders.Abstractions
{
    public enum IndexSortOrder
    {
        Unspecified = 0,
        Ascending = 1,
        Descending = 2
    }
}
