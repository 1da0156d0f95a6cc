namespace BICoreModels
{
    /// <summary>
    /// What an app link does when it is followed.
    /// </summary>
    public enum AppLinkType
    {
        FILEOPEN
    }
}
