/*
 * Holds one view record as an aggregate-root entity keyed by CmdDashVid. Every property is a plain
 * getter and setter with no checks, so the object keeps whatever the caller or mapper assigns,
 * including null strings.
 */
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class CmdDashView : Entity<CmdDashVid>, IAggregateRoot
    {
        public CmdDashView() : base()
        {
        }
        /// <summary>
        /// Wraps the number in a new CmdDashVid. Every other property keeps its default, null for
        /// strings and zero for numbers, until it is assigned.
        /// </summary>
        public CmdDashView(int id) : base(new CmdDashVid(id))
        {
        }
        #region Properties
        public string Description {get; set;}

        public int Sequence {get; set;}

        public string ItemType {get; set;}

        public string ViewType {get; set;}

        public int ParentProcessId {get; set;}

        public decimal LockedView {get; set;}

        private string _publishFor;
        public string PublishFor
        {
            get { return this._publishFor; }
            set { this._publishFor = value; }
        }

        #region Database Specific

        public int ParentId {get; set;}

        public string OwnerId {get; set;}

        public string OwnerName {get; set;}

        public BICoreModels.OnOpenType OnOpen {get; set;}

        public string OnOpenElementId {get; set;}

        public string ViewSubType {get; set;}
        #endregion

        #endregion
    }
}
