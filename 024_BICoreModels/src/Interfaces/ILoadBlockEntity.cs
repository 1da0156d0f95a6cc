namespace BICoreModels.Interfaces
{
    /// <summary>
    /// An entity whose data is loaded in blocks.
    /// </summary>
    public interface ILoadBlockEntity
    {
    }
}
