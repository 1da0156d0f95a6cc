namespace BICoreModels
{
    /// <summary>
    /// The shape of a chart legend marker.
    /// </summary>
    public enum ChartLegendMarkerShape
    {
        Circle
    }
}
