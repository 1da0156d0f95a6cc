namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A window function (OVER clause) on a process field.
    /// </summary>
    public class WindowFunctionEntity
    {
    }
}
