/*
 * Wraps an int in an immutable identity value object that serves as the key type of CmdDashView.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class CmdDashVid : ImmutableIdentity<int>, BICoreModels.DomainModel.IValueObject
    {
        #region Construction

        // For deserialization by ORM.
        private CmdDashVid() { }

        public CmdDashVid(int id) : base(id) { }

        #endregion
    }
}
