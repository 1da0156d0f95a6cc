namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A sheet of a view.
    /// </summary>
    public class ViewSheetEntity
    {
    }
}
