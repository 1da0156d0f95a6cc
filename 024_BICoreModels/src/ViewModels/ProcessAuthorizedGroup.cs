/*
 * Adds a group ID, name and description to a process authorization entry.
 */
namespace BICoreModels.ViewModels
{
    public  class ProcessAuthorizedGroup:ProcessAuthorizationViewModel
    {
        public string GroupID { get; set; }

        public string Name { get; set; }
        public string Description { get; set; }
    }
}
