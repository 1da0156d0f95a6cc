/*
 * Wraps an int in an immutable identity value object with a private parameterless constructor.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class FolderId : ImmutableIdentity<int>, BICoreModels.DomainModel.IValueObject
    {
        private FolderId() { }

        public FolderId(int id) : base(id) { }

    }
}
