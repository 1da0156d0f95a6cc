namespace BICoreModels
{
    /// <summary>
    /// How a data source authenticates.
    /// </summary>
    public enum AuthenticationStrategyType
    {
    }
}
