/*
 * Wraps a string in an immutable identity value object that keys GeneralRole.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class GeneralRoleId : ImmutableIdentity<string>, BICoreModels.DomainModel.IValueObject
    {
        private GeneralRoleId() { }
        public GeneralRoleId(string id) : base(id) 
        {
        }
    }
}
