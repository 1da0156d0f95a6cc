namespace BICoreModels
{
    /// <summary>
    /// Single-member enum used as a marker keyword (every column).
    /// </summary>
    public enum ALLColumn
    {
        ALL
    }
}
