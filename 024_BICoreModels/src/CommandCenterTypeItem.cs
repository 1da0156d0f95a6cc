namespace BICoreModels
{
    /// <summary>
    /// The kinds of item in a command center.
    /// </summary>
    public enum CommandCenterTypeItem
    {
    }
}
