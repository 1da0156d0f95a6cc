/*
 * Wraps a process role's string key as an immutable identity value object.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class ProcessRoleId : ImmutableIdentity<string>, IValueObject
    {
        private ProcessRoleId() : base() { }

        public ProcessRoleId(string id) : base(id) { }

    }
}
