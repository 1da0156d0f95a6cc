/*
 * Two plain containers of arrays: one holds per-process authorizations for a group, the other
 * holds the authorized groups and users of a process.
 */
namespace BICoreModels.ViewModels
{
    public class AuthorizationsByGroupViewModel
    {
        public GroupProcessAuthorizationViewModel[] Authorizations { get; set; }
    }

    public class AuthorizationsByProcessViewModel
    {
        public ProcessAuthorizedGroup[] GroupAuthorizationArray { get; set; }
        public ProcessAuthorizedUser[] UserAuthorizationArray { get; set; }
    }
}
