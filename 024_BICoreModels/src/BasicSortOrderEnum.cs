namespace BICoreModels
{
    /// <summary>
    /// No sort, ascending or descending.
    /// </summary>
    public enum BasicSortOrderEnum
    {
        NoSort,
        Ascending,
        Descending
    }
}
