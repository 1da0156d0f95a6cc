namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The filter value of a dynamic label on a dashboard.
    /// </summary>
    public class DynLabelFilterValueEntity
    {
    }
}
