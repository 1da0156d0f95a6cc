namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// The values a dashboard parameter filter holds.
    /// </summary>
    public class ParamFilterValuesEntity
    {
    }
}
