namespace BICoreModels.DomainModel
{
    /// <summary>
    /// Marks the root entity of an aggregate.
    /// </summary>
    public interface IAggregateRoot
    {
    }
}
