namespace BICoreModels.Views
{
    /// <summary>
    /// A dimension with the name of the cube it belongs to.
    /// </summary>
    public class DimensionWithParentNameView
    {
    }
}
