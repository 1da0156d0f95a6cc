/*
 * Data shapes for environment security. One environment's ID comes with separate arrays of
 * authorized and unauthorized entries, each an ID, name, type string and flag. There are also
 * plain environment and user-or-group listings without the flag.
 */
using System;

namespace BICoreModels.ViewModels
{
    public class EnvironmentAuthorizationsViewModel
    {
        public string EnvironmentID { get; set; }

        public EnvironmentAuthorizedUsersAndGroupsViewModel[] AuthorizedUsersAndGroups { get; set; }

        public EnvironmentAuthorizedUsersAndGroupsViewModel[] UnauthorizedUsersAndGroups { get; set; }
    }

    public class EnvironmentAuthorizedUsersAndGroupsViewModel
    {
        public string ID { get; set; }

        public string Name { get; set; }

        public string Type { get; set; }

        public bool IsAuthorized { get; set; }
    }

    public class EnvironmentSecurityViewModel
    {
        public string EnvironmentID { get; set; }
 
        public string Name { get; set; }
    }

    public class UserAndGroupViewModel
    {
        public string ID { get; set; }

        public string Name { get; set; }

        public string Type { get; set; }
    }
}
