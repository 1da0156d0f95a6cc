namespace BICoreModels.DomainModel
{
    /// <summary>
    /// Marks a type compared by value rather than identity.
    /// </summary>
    public interface IValueObject
    {
    }
}
