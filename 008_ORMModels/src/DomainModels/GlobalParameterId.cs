/*
 * Wraps a string in an immutable identity value object that keys GlobalParameter entities.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class GlobalParameterId : ImmutableIdentity<string>, BICoreModels.DomainModel.IValueObject
    {
        private GlobalParameterId() { }

        public GlobalParameterId(string id) : base(id)
        {
        }
    }
}
