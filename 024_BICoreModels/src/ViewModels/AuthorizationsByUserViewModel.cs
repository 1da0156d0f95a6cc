/*
 * Wraps an array of process authorizations for one user.
 */
namespace BICoreModels.ViewModels
{
    public class AuthorizationsByUserViewModel
    {
        public UserProcessAuthorizationViewModel[] ProcessAuthorizations { get; set; }
    }
}
