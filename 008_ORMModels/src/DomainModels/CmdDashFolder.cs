/*
 * Holds one folder record as an aggregate-root entity keyed by CmdDashFid, with freely settable
 * properties and no checks. The int constructor wraps its argument in a new CmdDashFid, and the
 * parameterless one calls the base default constructor.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class CmdDashFolder : Entity<CmdDashFid>, IAggregateRoot
    {
        public CmdDashFolder() : base()
        {
        }

        public CmdDashFolder(int id) : base(new CmdDashFid(id))
        {
        }

        #region Properties
        public string Description {get; set;}

        public int Sequence {get; set;}

        public int ParentId {get; set;}

        public string OwnerId {get; set;}

        public string Type {get; set;}
        public int ParentProcessId {get; set;}

        #endregion
    }
}
