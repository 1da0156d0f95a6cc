/*
 * Wraps a string in an immutable identity value object that keys Environment entities.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class EnvironmentId : ImmutableIdentity<string>, BICoreModels.DomainModel.IValueObject
    {
        private EnvironmentId() { }
        public EnvironmentId(string id) : base(id) { }
    }
}
