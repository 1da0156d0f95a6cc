/*
 * Holds an immutable string identity as a value object.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class RptVid : ImmutableIdentity<string>, IValueObject
    {

        private RptVid() : base() { }

        public RptVid(string id) : base(id) { }
    }
}
