/*
 * Describes one user's authorization on a process, keyed by user ID and process ID: process name,
 * role, display and edit levels, an authorized flag and an IsDirty flag.
 */
namespace BICoreModels.ViewModels
{
    public class UserProcessAuthorizationViewModel
    {
        public string UserID { get; set; }
        public int ProcessID { get; set; }
        public string ProcessName { get; set; }
        public ProcessRoleViewModel ProcessRole { get; set; }
        public int AuthorizationDisplayLevel { get; set; }
        public int AuthorizationEditLevel { get; set; }
        public bool IsAuthorized { get; set; }
        public bool IsDirty { get; set; }
    }
}
