/*
 * Wraps an int in an immutable identity value object that serves as the key type of CmdDashFolder.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class CmdDashFid : ImmutableIdentity<int>, BICoreModels.DomainModel.IValueObject
    {
        #region Construction
        // For deserialization by ORM.
        private CmdDashFid() { }

        public CmdDashFid(int id) : base(id) { }

        #endregion
    }
}
