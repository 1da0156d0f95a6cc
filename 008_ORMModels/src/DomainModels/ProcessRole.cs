/*
 * Models a role that groups a set of process permissions, with a name and a description, each kept
 * alongside an internal copy. MakeNew generates a Guid-based id and copies name and description
 * into their internal counterparts. MakeExisting keeps the internal values as given. Private
 * setters check lengths (256 for names, 2000 for descriptions) and check that the permission set
 * is not null, so every constructor and change method passes through these checks.
 */
using BICoreModels;
using BICoreModels.DomainModel;

using System;
using System.Collections.Generic;

namespace ORMModels.DomainModels
{
    public class ProcessRole : Entity<ProcessRoleId>, IAggregateRoot
    {
        private string _name;
        private string _nameInternal;
        private string _description;
        private string _descriptionInternal;
        private HashSet<ProcessPermissions> _processPermissions;

        /// <summary>
        /// Leaves the id to the base and only starts an empty permission set.
        /// </summary>
        protected ProcessRole() : base()
        {
            this.InitNew();
        }

        public static ProcessRole MakeNew(string name, string description)
        {
            return new ProcessRole(name, description);
        }

        public static ProcessRole MakeExisting(ProcessRoleId id, string name, string nameInternal, string description, string descriptionInternal, HashSet<ProcessPermissions> processPermissions)
        {
            return new ProcessRole(id, name, nameInternal, description, descriptionInternal, processPermissions);
        }

        /// <summary>
        /// InitNew runs after the setters, so a new role always starts with no permissions.
        /// </summary>
        protected ProcessRole(string name, string description) : base(new ProcessRoleId(Guid.NewGuid().ToString()))
        {
            Name = name;
            NameInternal = name;
            Description = description;
            DescriptionInternal = description;
            this.InitNew();
        }

        private void InitNew()
        {
            this.ProcessPermissions = new HashSet<ProcessPermissions>();
        }

        /// <summary>
        /// Takes the given permission set reference itself, so a null set meets the not-null check.
        /// </summary>
        protected ProcessRole(ProcessRoleId id, string name, string nameInternal, string description, string descriptionInternal, HashSet<ProcessPermissions> processPermissions) : base(id)
        {
            Name = name;
            NameInternal = nameInternal;
            Description = description;
            DescriptionInternal = descriptionInternal;
            this.ProcessPermissions = processPermissions;
        }

        /// <summary>
        /// gets name
        /// </summary>
        public string Name
        {
            get { return _name; }
            private set
            {
                Asserter.AssertArgumentLength(value, 256, "Name can not exceed 256 characters.");
                _name = value;
            }
        }

        /// <summary>
        /// gets nameInternal
        /// </summary>
        public string NameInternal
        {
            get { return _nameInternal; }
            private set
            {
                Asserter.AssertArgumentLength(value, 256, "NameInternal can not exceed 256 characters.");
                _nameInternal = value;
            }
        }

        /// <summary>
        /// gets description
        /// </summary>
        public string Description
        {
            get { return _description; }
            private set
            {
                Asserter.AssertArgumentLength(value, 2000, "Description can not exceed 2 000 characters.");
                _description = value;
            }
        }

        /// <summary>
        /// gets descriptionInternal
        /// </summary>
        public string DescriptionInternal
        {
            get { return _descriptionInternal; }
            private set
            {
                Asserter.AssertArgumentLength(value, 2000, "DescriptionInternal can not exceed 2 000 characters.");
                _descriptionInternal = value;
            }
        }

        public HashSet<ProcessPermissions> ProcessPermissions
        {
            get { return _processPermissions; }
            private set
            {
                Asserter.AssertArgumentNotNull(value, "ProcessPermissions can not be null.");
                _processPermissions = value;
            }
        }

        /// <summary>
        /// Updates public and internal values together, so after this call each internal value
        /// matches its public one.
        /// </summary>
        public void ChangeNameAndDescription(string name, string description)
        {
            Name = name;
            NameInternal = name;

            Description = description;
            DescriptionInternal = description;
        }

        /// <summary>
        /// Replaces the whole permission set. The set is cleared first, then each id is parsed with
        /// Enum.TryParse, which is case-sensitive here and also accepts numeric text. Ids that fail
        /// to parse are skipped and duplicates collapse in the set. For example, ["OPEN_VIEW",
        /// "bogus", "OPEN_VIEW"] leaves only OPEN_VIEW.
        /// </summary>
        public void ChangePermissions(string[] permissionIDs)
        {
            Asserter.AssertArgumentNotNull(permissionIDs, "permissionIDs can not be null");
            this.ProcessPermissions.Clear();

            foreach (string permissionID in permissionIDs)
            {
                ProcessPermissions permission;
                if (Enum.TryParse(permissionID, out permission))
                {
                    this.ProcessPermissions.Add(permission);
                }
            }
        }
    }
}
