namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A sort column of a view.
    /// </summary>
    public class ViewSortColumnEntity
    {
    }
}
