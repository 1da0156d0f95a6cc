/*
 * Wraps a view's integer key as an immutable identity value object.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class ViewId : ImmutableIdentity<int>, IValueObject
    {
        private ViewId() : base() { }

        public ViewId(int id) : base(id) { }

    }
}
