namespace BICoreModels.Interfaces
{
    /// <summary>
    /// A pivot definition of a view.
    /// </summary>
    public interface IPivotEntity
    {
    }
}
