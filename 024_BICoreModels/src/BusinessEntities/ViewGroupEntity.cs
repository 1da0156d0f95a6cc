namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A grouping of a view by one field.
    /// </summary>
    public class ViewGroupEntity
    {
    }
}
