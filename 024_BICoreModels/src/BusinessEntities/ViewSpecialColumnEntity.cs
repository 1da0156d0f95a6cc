namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A special column of a view.
    /// </summary>
    public class ViewSpecialColumnEntity
    {
    }
}
