/*
 * Abstract entity base whose identity, validation and equality all come from ImmutableIdentity.
 */
namespace BICoreModels.DomainModel
{
    public abstract class Entity<TId> : ImmutableIdentity<TId>
    {
        protected Entity() : base() { }

        protected Entity(TId id) : base(id)
        {
        }
    }
}
