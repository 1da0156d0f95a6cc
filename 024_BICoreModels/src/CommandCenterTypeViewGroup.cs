namespace BICoreModels
{
    /// <summary>
    /// The groups that command center views fall in.
    /// </summary>
    public enum CommandCenterTypeViewGroup
    {
    }
}
