namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A grouping of a view by one field.
    /// </summary>
    public class ViewGroupEntity
    {
        public string FieldKey { get; set; }
        public BasicSortOrderEnum SortOrder { get; set; }
    }
}
