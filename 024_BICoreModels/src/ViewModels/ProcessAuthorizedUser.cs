/*
 * Adds a user ID, name and user name to a process authorization entry.
 */
namespace BICoreModels.ViewModels
{
    public  class ProcessAuthorizedUser: ProcessAuthorizationViewModel
    {
        public string UserID { get; set; }

        public string Name { get; set; }

        public string UserName { get; set; }
    }
}
