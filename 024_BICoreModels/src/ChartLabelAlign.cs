namespace BICoreModels
{
    /// <summary>
    /// How a chart label is aligned.
    /// </summary>
    public enum ChartLabelAlign
    {
    }
}
