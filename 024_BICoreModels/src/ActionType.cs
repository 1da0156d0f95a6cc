namespace BICoreModels
{
    /// <summary>
    /// What an action does.
    /// </summary>
    public enum ActionType
    {
    }
}
