/*
 * Base for authorization entities that tie an identity to a process role, display and edit levels,
 * a restriction value and an authorized flag. The two level setters and the restriction setter run
 * Asserter checks, and the public methods change that state only through those setters, so every
 * path applies the same limits. The id-only constructor starts an entry that is authorized and
 * unrestricted, while the full constructor takes every value from the caller.
 */
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public abstract class ProcessAuthorization<IdType> : Entity<IdType>, IAggregateRoot where IdType : IImmutableIdentity, IValueObject
    {
        private int _displayLevel;
        private int _editLevel;

        /// <summary>
        /// The initializer sets true before any constructor body runs. The parameterless
        /// constructor leaves it true, InitNew sets it to false, and the full constructor replaces
        /// it with its argument.
        /// </summary>
        public bool IsRestricted { get; private set; } = true;

        private string _restrictionValue;

        protected ProcessAuthorization() { }

        protected ProcessAuthorization(IdType id) : base(id)
        {
            InitNew();
        }

        private void InitNew()
        {
            IsAuthorized = true;
            IsRestricted = false;
        }

        protected ProcessAuthorization(IdType id, ProcessRoleId processRoleId, int displayLevel, int editLevel, string restrictionValue, bool isAuthorized, bool isRestricted) : base(id)
        {
            ProcessRoleId = processRoleId;
            DisplayLevel = displayLevel;
            EditLevel = editLevel;
            RestrictionValue = restrictionValue;
            IsAuthorized = isAuthorized;
            IsRestricted = isRestricted;
        }

        public ProcessRoleId ProcessRoleId { get; private set; }

        public int DisplayLevel
        {
            get => _displayLevel;
            private set
            {
                // Accepts -1 through 255 with both ends included; for example, 255 passes and 256
                // fails the range check. EditLevel uses the same bounds.
                Asserter.AssertArgumentRange(value, -1, 255, "DisplayLevel must be between -1 and 255 inclusively.");
                _displayLevel = value;
            }
        }

        public int EditLevel
        {
            get => _editLevel;
            private set
            {
                Asserter.AssertArgumentRange(value, -1, 255, "EditLevel must be between -1 and 255 inclusively.");
                _editLevel = value;
            }
        }

        public string RestrictionValue
        {
            get => _restrictionValue;
            private set
            {
                Asserter.AssertArgumentLength(value, 2000, "Description can not exceed 2 000 characters.");
                _restrictionValue = value;
            }
        }

        public bool IsAuthorized { get; private set; }

        public void ChangeSecurityRights(ProcessRoleId processRoleId, int displayLevel, int editLevel)
        {
            ProcessRoleId = processRoleId;
            DisplayLevel = displayLevel;
            EditLevel = editLevel;
        }

        public void ChangeRestriction(bool isRestricted, string restriction)
        {
            IsRestricted = isRestricted;
            RestrictionValue = restriction;
        }

        public void Authorize()
        {
            IsAuthorized = true;
        }

        public void RemoveAuthorization()
        {
            IsAuthorized = false;
        }
    }
}
