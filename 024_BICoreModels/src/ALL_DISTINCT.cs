namespace BICoreModels
{
    /// <summary>
    /// Whether a SELECT keeps every row or only distinct ones.
    /// </summary>
    public enum ALL_DISTINCT
    {
        NONE,
        ALL
    }
}
