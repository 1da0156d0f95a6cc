namespace BICoreModels
{
    /// <summary>
    /// Where a chart label is placed.
    /// </summary>
    public enum ChartLabelPosition
    {
    }
}
