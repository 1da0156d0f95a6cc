namespace BICoreModels.BusinessEntities
{
    /// <summary>
    /// An element that a view section can hold.
    /// </summary>
    public interface IViewElement
    {
    }
}
