/*
 * Wraps a string in an immutable identity value object that keys Group.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class GroupId : ImmutableIdentity<string>, BICoreModels.DomainModel.IValueObject
    {
        private GroupId() { }
        public GroupId(string id) : base(id)
        {
        }
    }
}
