/*
 * Pairs a domain name with an array of directory users.
 */
namespace BICoreModels.ViewModels
{
    public class DomainUsersViewModel
    {
        public string DomainName { get; set; }
        public ActiveDirectoryUserViewModel[] Users { get; set; }
    }
}
