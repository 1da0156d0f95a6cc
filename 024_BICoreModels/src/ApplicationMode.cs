namespace BICoreModels
{
    /// <summary>
    /// The brand the application runs as.
    /// </summary>
    public enum ApplicationMode
    {
        Dratalia,
        Sage,
        SEI
    }
}
