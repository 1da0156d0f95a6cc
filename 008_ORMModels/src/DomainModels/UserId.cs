/*
 * Wraps a user's string key as an immutable identity value object.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class UserId : ImmutableIdentity<string>, IValueObject
    {
        private UserId() : base() { }

        public UserId(string id) : base(id) { }

    }
}
