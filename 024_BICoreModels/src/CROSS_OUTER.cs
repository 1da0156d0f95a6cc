namespace BICoreModels
{
    /// <summary>
    /// CROSS or OUTER, the keyword before APPLY.
    /// </summary>
    public enum CROSS_OUTER
    {
    }
}
