/*
 * Lists environments, each with an authorized flag, for one group or for one user. Both wrappers
 * use the same AuthorizedEnvironment item, which holds an ID, a name and the flag.
 */
namespace BICoreModels.ViewModels
{
    public class AuthorizedEnvironmentForGroup
    {
        public string GroupID { get; set; }

        public AuthorizedEnvironment[] Environments { get; set; }
    }

    public class AuthorizedEnvironmentForUser
    {
        public string UserID { get; set; }

        public AuthorizedEnvironment[] Environments { get; set; }
    }

    public class AuthorizedEnvironment
    {
        public string EnvironmentID { get; set; }

        public string Name { get; set; }

        public bool IsAuthorized { get; set; }
    }
}
