/*
 * Carries a user name, an email and an optional, nullable description.
 */
namespace BICoreModels
{
    public class ActiveDirectoryUserValues
    {
        public string UserName { get; set; }
        public string Email { get; set; }
        public string? Description { get; set; }
    }
}
