namespace BICoreModels
{
    /// <summary>
    /// How a background is filled.
    /// </summary>
    public enum BackgroundOption
    {
    }
}
