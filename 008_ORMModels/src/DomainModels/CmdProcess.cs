/*
 * Holds one process record as an aggregate-root entity keyed by CmdPid, with plain settable
 * properties and no checks. The int constructor wraps its argument in a new CmdPid.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class CmdProcess : Entity<CmdPid>, IAggregateRoot
    {
        public CmdProcess() : base()
        {
        }

        public CmdProcess(int id) : base(new CmdPid(id))
        {
        }

        #region Properties
        public string Description {get; set;}

        public int Sequence {get; set;}

        public int ParentId {get; set;}

        public string OwnerId {get; set;}

        public string ItemType {get; set;}

        public int ParentProcessId {get; set;}

        #endregion
    }
}
