/*
 * Models a role that holds a set of GeneralPermissions values, with a name and a description each
 * kept as a public copy and an internal copy. MakeNew gives the role a fresh GUID id, copies the
 * name and description into both copies and starts with an empty set. MakeExisting rebuilds a role
 * from stored values exactly as given. All state changes only through private setters that check
 * length or non-null, so later edits go through ChangeNameAndDescription and ChangePermissions.
 */
using BICoreModels.DomainModel;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class GeneralRole : Entity<GeneralRoleId>, BICoreModels.DomainModel.IAggregateRoot
    {
        private string _name;
        private string _nameInternal;
        private string _description;
        private string _descriptionInternal;
        private HashSet<GeneralPermissions> _generalPermissions;


        #region Construction

        /// <summary>
        /// Starts with an empty permission set, so a role built without arguments never holds a
        /// null GeneralPermissions.
        /// </summary>
        protected GeneralRole()
        {
            InitNew();
        }

        public static GeneralRole MakeNew(string name, string description)
        {
            return new GeneralRole(name, description);
        }

        /// <summary>
        /// The id is a new GUID string, so two calls with the same name still produce distinct
        /// roles.
        /// </summary>
        protected GeneralRole(string name, string description) : base(new GeneralRoleId(System.Guid.NewGuid().ToString()))
        {
            Name = name;
            NameInternal = name;
            Description = description;
            DescriptionInternal = description;
            InitNew();
        }

        public static GeneralRole MakeExisting(GeneralRoleId id,
            string name,
            string nameInternal,
            string description,
            string descriptionInternal,
            HashSet<GeneralPermissions> generalPermissions)
        {
            return new GeneralRole(id,
                name,
                nameInternal,
                description,
                descriptionInternal,
                generalPermissions);
        }

        /// <summary>
        /// This constructor does not call InitNew. The generalPermissions set is stored as the same
        /// reference, and a null set fails the setter's not-null assertion.
        /// </summary>
        protected GeneralRole(GeneralRoleId id,
            string name,
            string nameInternal,
            string description,
            string descriptionInternal,
            HashSet<GeneralPermissions>
            generalPermissions)
            : base(id)
        {
            Name = name;
            NameInternal = nameInternal;
            Description = description;
            DescriptionInternal = descriptionInternal;
            GeneralPermissions = generalPermissions;
        }
        private void InitNew()
        {
            GeneralPermissions = new HashSet<GeneralPermissions>();
        }

        #endregion

        #region Properties

        public string Name
        {
            get => _name;
            private set
            {
                // Checked on every assignment, including from MakeExisting, so stored names longer
                // than 256 characters cannot be loaded.
                BICoreModels.Asserter.AssertArgumentLength(value, 256, "Name can not exceed 256 characters.");
                _name = value;
            }
        }

        public string NameInternal
        {
            get => _nameInternal;
            private set
            {
                BICoreModels.Asserter.AssertArgumentLength(value, 256, "NameInternal can not exceed 256 characters.");
                _nameInternal = value;
            }
        }

        public string Description
        {
            get => _description;
            private set
            {
                // Same kind of check with a 2000-character limit; DescriptionInternal below uses
                // the same limit.
                BICoreModels.Asserter.AssertArgumentLength(value, 2000, "Description can not exceed 2 000 characters.");
                _description = value;
            }
        }

        public string DescriptionInternal
        {
            get => _descriptionInternal;
            private set
            {
                BICoreModels.Asserter.AssertArgumentLength(value, 2000, "DescriptionInternal can not exceed 2 000 characters.");
                _descriptionInternal = value;
            }
        }

        public HashSet<GeneralPermissions> GeneralPermissions
        {
            get => _generalPermissions;
            private set
            {
                BICoreModels.Asserter.AssertArgumentNotNull(value, "GeneralPermissions can not be null.");
                _generalPermissions = value;
            }
        }
        #endregion

        #region Behaviour

        /// <summary>
        /// Overwrites the internal copies too, so after this call NameInternal equals Name and
        /// DescriptionInternal equals Description.
        /// </summary>
        public void ChangeNameAndDescription(string name, string description)
        {
            Name = name;
            NameInternal = name;
            Description = description;
            DescriptionInternal = description;
        }

        public void ChangePermissions(string[] permissionIDs)
        {
            BICoreModels.Asserter.AssertArgumentNotNull(permissionIDs, "permissionIDs can not be null");
            // The set is cleared before parsing, so the array replaces the permissions rather than
            // merging into them, and an empty array leaves none. The cleared set is the same
            // instance that was passed to MakeExisting, if the role was built that way.
            GeneralPermissions.Clear();
            foreach (string permissionId in permissionIDs)
            {
                // Strings that don't parse are skipped without error, and repeats collapse in the
                // set. Matching is case-sensitive, and a numeric string such as "7" parses even
                // when no member has that value.
                if (System.Enum.TryParse(permissionId, out GeneralPermissions permission))
                {
                    GeneralPermissions.Add(permission);
                }
            }
        }

        #endregion
    }
}
