namespace BICoreModels
{
    /// <summary>
    /// The format version of an app link.
    /// </summary>
    public enum AppLinkVersion
    {
        APPLINK6
    }
}
