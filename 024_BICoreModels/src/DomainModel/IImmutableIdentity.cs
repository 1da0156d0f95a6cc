namespace BICoreModels.DomainModel
{
    /// <summary>
    /// Marks an entity whose identity does not change once set.
    /// </summary>
    public interface IImmutableIdentity
    {
    }
}
