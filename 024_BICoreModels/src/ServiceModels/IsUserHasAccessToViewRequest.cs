/*
 * Asks whether the user behind a login token can open a view, named by a process id and a view id;
 * both ids are needed to pick out the view.
 */
namespace BICoreModels.ServiceModels
{
    public class IsUserHasAccessToViewRequest
    {
        public IsUserHasAccessToViewRequest() { }

        public IsUserHasAccessToViewRequest(string loginToken, string processId, string viewId)
        {
            LoginToken = loginToken;
            ProcessId = processId;
            ViewId = viewId;
        }

        public string LoginToken { get; set; }

        public string ProcessId { get; set; }

        public string ViewId { get; set; }
    }
}
