namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The map settings of a view.
    /// </summary>
    public class ViewMapSettingsEntity
    {
    }
}
