namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// A condition that decides whether a job runs.
    /// </summary>
    public class JobConditionEntity
    {
    }
}
