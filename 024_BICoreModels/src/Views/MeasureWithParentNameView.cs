namespace BICoreModels.Views
{
    /// <summary>
    /// A measure with the name of the cube it belongs to.
    /// </summary>
    public class MeasureWithParentNameView
    {
    }
}
