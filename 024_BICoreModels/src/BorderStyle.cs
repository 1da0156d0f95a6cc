namespace BICoreModels
{
    /// <summary>
    /// How a text border is drawn.
    /// </summary>
    public enum BorderStyle
    {
    }
}
