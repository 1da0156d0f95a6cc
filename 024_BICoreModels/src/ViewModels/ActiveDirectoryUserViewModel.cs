/*
 * Carries a directory user's user name, description and email.
 */
namespace BICoreModels.ViewModels
{
    public class ActiveDirectoryUserViewModel
    {
        public string UserName { get; set; }
        public string Description { get; set; }
        public string Email { get; set; }
    }
}
