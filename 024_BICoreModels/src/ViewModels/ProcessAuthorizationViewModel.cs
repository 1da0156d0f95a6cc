/*
 * Base shape for a process authorization: process ID and name, role, display and edit levels, and
 * authorized and dirty flags; ProcessAuthorizedGroup and ProcessAuthorizedUser extend it.
 */
namespace BICoreModels.ViewModels
{
    public class ProcessAuthorizationViewModel
    {        
        public int ProcessID { get; set; }
        public string ProcessName { get; set; }
        public ProcessRoleViewModel ProcessRole { get; set; }
        public int AuthorizationDisplayLevel { get; set; }
        public int AuthorizationEditLevel { get; set; }
        public bool IsAuthorized { get; set; }
        public bool IsDirty { get; set; }
    }
}
