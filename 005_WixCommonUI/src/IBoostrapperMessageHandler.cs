namespace Wix.Common.UI
{
    /// <summary>
    /// Turns the raw messages the installer reports into the texts shown to the user.
    /// </summary>
    public interface IBoostrapperMessageHandler
    {
        string ReplaceInProgressMessage(string message);

        string ReplaceInMessage(string message);
    }
}
