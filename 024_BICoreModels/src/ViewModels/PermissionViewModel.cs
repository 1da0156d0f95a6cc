using System;

namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents the groups for general permissions with all its tab with its permissions 
    /// </summary>
    public class GeneralPermissionsGroupViewModel
    {
        /// <summary>
        /// Array corresponding to the different tabs and their permissions 
        /// </summary>
        public PermissionsGroupViewModel[] ArrayOfGeneralPermissionGroups { get; set; }
    }

    /// <summary>
    /// Represents a group containing a list of permissions.
    /// </summary>
    public class PermissionsGroupViewModel
    {
        /// <summary>
        /// Name of the group
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Array of subgroup containng more permissions (optional)
        /// </summary>
        public PermissionsGroupViewModel[] SubGroup { get; set; }

        /// <summary>
        /// Array of Permissions
        /// </summary>
        public PermissionViewModel[] Permissions { get; set; }
    }

    /// <summary>
    /// Represents a permission in its display form.
    /// </summary>
    public class PermissionViewModel
    {
        /// <summary>
        /// Unique identifier for the permission
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Permission description
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// True if the role has this permission
        /// </summary>
        public bool HasPermission { get; set; }

    }

    /// <summary>
    /// Represents the groups for process permissions with all its tab with its permissions 
    /// </summary>
    public class ProcessPermissionsGroupViewModel
    {
        /// <summary>
        /// One group per tab of process permissions, with the same layout as the general
        /// permissions.
        /// </summary>
        public PermissionsGroupViewModel[] ArrayOfProcessPermissionGroups { get; set; }
    }

    /// <summary>
    /// Represents permissions assigned to specific general role so they can be updated
    /// </summary>
    public class UpdatedGeneralPermissionsViewModel : UpdatedPermissionsViewModel
    {
        // Do not need to add more properties
    }
    /// <summary>
    /// Represents permissions assigned to a specific role so they can be updated
    /// </summary>
    public class UpdatedPermissionsViewModel
    {
        /// <summary>
        /// ID of the role being updated.
        /// </summary>
        public string RoleID { get; set; }

        /// <summary>
        /// Permissions being added
        /// </summary>
        public string[] PermissionIDs { get; set; }
    }

    /// <summary>
    /// Represents permissions assigned to specific Process role so they can be updated
    /// </summary>
    public class UpdatedProcessPermissionsViewModel : UpdatedPermissionsViewModel
    {
        // Do not need to add more properties
    }
}
