/*
 * Wraps an int in an immutable identity value object used as the key type of CmdProcess.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public sealed class CmdPid : ImmutableIdentity<int>, BICoreModels.DomainModel.IValueObject
    {
        #region Construction

        // For deserialization by ORM.
        private CmdPid() { }

        public CmdPid(int id) : base(id) { }

        #endregion
    }
}
