namespace BICoreModels
{
    /// <summary>
    /// Which views an action is restricted to.
    /// </summary>
    public enum ActionViewRestriction
    {
    }
}
