/*
 * Models a user group as an aggregate root. It holds a name and a description, each kept as a
 * public and an internal copy, display and edit levels, a default process role, a combination
 * option, and sets of member user ids, authorized environment ids and global restrictions. MakeNew
 * gives the group a fresh GUID id and empty sets. MakeExisting rebuilds a group from stored values
 * and keeps the sets passed in. State changes only through private setters that check length,
 * range or non-null, so later edits go through ChangeProfile, ChangeSecurityRights and the
 * environment add and remove methods.
 */
using BICoreModels;
using BICoreModels.DomainModel;
using System.Collections.Generic;
using System.Linq;

namespace ORMModels.DomainModels
{
    public class Group : Entity<GroupId>, BICoreModels.DomainModel.IAggregateRoot
    {
        /// <summary>
        /// Not validated in this class, so it may be null. It changes only through the constructors
        /// and ChangeSecurityRights.
        /// </summary>
        public ProcessRoleId DefaultProcessRoleId { get; private set; }
        private string _name;
        private string _nameInternal;
        private string _description;
        private string _descriptionInternal;
        private int _displayLevel;
        private int _editLevel;
        private string _combinationOption;
        /// <summary>
        /// These three sets are not null after construction, because each path either runs InitNew
        /// or passes through a setter that asserts non-null.
        /// </summary>
        private HashSet<UserId> _userIds;
        private HashSet<EnvironmentId> _environmentsAuthorizedForGroup;
        private HashSet<GlobalRestriction> _groupGlobalRestrictions;

        #region Construction

        /// <summary>
        /// Fills the three sets with empty instances, so a group built without arguments has no
        /// null collections.
        /// </summary>
        protected Group()
        {
            InitNew();
        }

        public static Group MakeNew(string name,
            string description,
            int displayLevel,
            int editLevel,
            ProcessRoleId processRoleID,
            string combinationOption)
        {
            return new Group(name, description, displayLevel, editLevel, processRoleID, combinationOption);
        }

        /// <summary>
        /// InitNew runs last, after the checked setters, so each new group starts with no users,
        /// environments or restrictions.
        /// </summary>
        protected Group(string name,
            string description,
            int displayLevel,
            int editLevel,
            ProcessRoleId processRoleId,
            string combinationOption)
            : base(new GroupId(System.Guid.NewGuid().ToString()))
        {
            Name = name;
            NameInternal = name;
            Description = description;
            DescriptionInternal = description;
            DisplayLevel = displayLevel;
            EditLevel = editLevel;
            DefaultProcessRoleId = processRoleId;
            CombinationOption = combinationOption;
            InitNew();

        }
        private void InitNew()
        {
            UserIds = new HashSet<UserId>();
            EnvironmentsAuthorizedForGroup = new HashSet<EnvironmentId>();
            GroupGlobalRestrictions = new HashSet<GlobalRestriction>();
        }
        /// <summary>
        /// Builds a group from persisted values without calling InitNew. Each set is stored by
        /// reference, so the caller's instance and the group's property are the same object.
        /// </summary>
        public static Group MakeExisting(GroupId id,
            string name,
            string nameInternal,
            string description,
            string descriptionInternal,
            int displayLevel,
            int editLevel,
            ProcessRoleId defaultProcessRoleId,
            string combinationOption,
            HashSet<UserId> userIds,
            HashSet<GroupProcessAuthorizationId> groupProcessAuthorizationIds,
            HashSet<EnvironmentId> environmentsAuthorizedForGroup,
            HashSet<ViewId> viewsPublishedForGroup,
            HashSet<GlobalRestriction> groupGlobalRestrictions)
        {
            return new Group(id,
                name,
                nameInternal,
                description,
                descriptionInternal,
                displayLevel,
                editLevel,
                defaultProcessRoleId,
                combinationOption,
                userIds,
                groupProcessAuthorizationIds,
                environmentsAuthorizedForGroup,
                viewsPublishedForGroup,
                groupGlobalRestrictions);
        }

        /// <summary>
        /// Every value goes through its checked setter here too, so stored data that breaks a
        /// length or range rule, or a null set, fails on load.
        /// </summary>
        protected Group(GroupId id,
            string name,
            string nameInternal,
            string description,
            string descriptionInternal,
            int displayLevel,
            int editLevel,
            ProcessRoleId processRoleId,
            string combinationOption,
            HashSet<UserId> userIds,
            HashSet<GroupProcessAuthorizationId> groupProcessAuthorizationIds,
            HashSet<EnvironmentId> environmentsAuthorizedForGroup,
            HashSet<ViewId> viewsPublishedForGroup,
            HashSet<GlobalRestriction> groupGlobalRestrictions)
            : base(id)
        {
            Name = name;
            NameInternal = nameInternal;
            Description = description;
            DescriptionInternal = descriptionInternal;
            DisplayLevel = displayLevel;
            EditLevel = editLevel;
            DefaultProcessRoleId = processRoleId;
            CombinationOption = combinationOption;
            UserIds = userIds;
            EnvironmentsAuthorizedForGroup = environmentsAuthorizedForGroup;
            GroupGlobalRestrictions = groupGlobalRestrictions;
        }

        #endregion

        #region Properties

        public string Name
        {
            get => _name;
            private set
            {
                // Applies to MakeNew and MakeExisting alike: a name of 256 characters is accepted
                // and one of 257 is rejected.
                Asserter.AssertArgumentLength(value, 256, "Name can not exceed 256 characters.");
                _name = value;
            }
        }

        public string NameInternal
        {
            get => _nameInternal;
            private set
            {
                Asserter.AssertArgumentLength(value, 256, "NameInternal can not exceed 256 characters.");
                _nameInternal = value;
            }
        }

        public string Description
        {
            get => _description;
            private set
            {
                // Descriptions allow up to 2000 characters, for both the public and the internal
                // copy.
                Asserter.AssertArgumentLength(value, 2000, "Description can not exceed 2 000 characters.");
                _description = value;
            }
        }

        public string DescriptionInternal
        {
            get => _descriptionInternal;
            private set
            {
                Asserter.AssertArgumentLength(value, 2000, "DescriptionInternal can not exceed 2 000 characters.");
                _descriptionInternal = value;
            }
        }

        public int DisplayLevel
        {
            get => _displayLevel;
            private set
            {
                // The range -1 to 255 is inclusive: -1 and 255 pass, while -2 and 256 fail.
                // EditLevel below follows the same rule.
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

        public string CombinationOption
        {
            get => _combinationOption;
            private set
            {
                // Caps the combination option at 50 characters, a tighter limit than the 256
                // allowed for Name.
                Asserter.AssertArgumentLength(value, 50, "Name can not exceed 50 characters.");
                _combinationOption = value;
            }
        }

        public HashSet<UserId> UserIds
        {
            get => _userIds;
            private set
            {
                Asserter.AssertArgumentNotNull(value, "UserIds can not be null.");
                _userIds = value;
            }
        }

        public HashSet<EnvironmentId> EnvironmentsAuthorizedForGroup
        {
            get => _environmentsAuthorizedForGroup;
            private set
            {
                Asserter.AssertArgumentNotNull(value, "EnvironmentsAuthorizedForGroup can not be null.");
                _environmentsAuthorizedForGroup = value;
            }
        }

        public HashSet<GlobalRestriction> GroupGlobalRestrictions
        {
            get => _groupGlobalRestrictions;
            private set
            {
                Asserter.AssertArgumentNotNull(value, "GroupGlobalRestrictions can not be null.");
                _groupGlobalRestrictions = value;
            }
        }

        #endregion

        #region Behaviour

        /// <summary>
        /// Writes the internal copies as well, so NameInternal and DescriptionInternal end up
        /// matching the new public values.
        /// </summary>
        public void ChangeProfile(string name, string description)
        {
            Name = name;
            NameInternal = name;
            Description = description;
            DescriptionInternal = description;
        }

        /// <summary>
        /// Each value passes through its own setter, so the range and length rules from
        /// construction apply here too. The name, description and collections are left untouched.
        /// </summary>
        public void ChangeSecurityRights(ProcessRoleId defaultProcessRoleId,
            int displayLevel,
            int editLevel,
            string combinationOption)
        {
            DefaultProcessRoleId = defaultProcessRoleId;
            DisplayLevel = displayLevel;
            EditLevel = editLevel;
            CombinationOption = combinationOption;
        }

        public void RemoveEnvironments(IEnumerable<string> environmentsIDsToRemove)
        {
            // Matches each stored environment by its Id string against the given ids, and ids not
            // in the set are ignored. For a lazy sequence, Contains enumerates it again for each
            // stored environment.
            EnvironmentsAuthorizedForGroup.RemoveWhere(x => environmentsIDsToRemove.Contains(x.Id));
        }

        public void AddEnvironments(IEnumerable<string> environmentsIDsToAdd)
        {
            Asserter.AssertArgumentNotNull(environmentsIDsToAdd, "environmentsIDsToAdd can not be null");
            foreach (string id in environmentsIDsToAdd)
            {
                // Membership uses EnvironmentId's own equality. An id that is already present is
                // skipped, so adding the same ids twice leaves the set unchanged.
                if (!EnvironmentsAuthorizedForGroup.Contains(new EnvironmentId(id)))
                {
                    EnvironmentsAuthorizedForGroup.Add(new EnvironmentId(id));
                }
            }
        }
        #endregion
    }
}
