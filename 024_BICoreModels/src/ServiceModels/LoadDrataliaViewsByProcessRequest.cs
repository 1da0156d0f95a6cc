/*
 * Request to list the views of one process, identified by a login token and a process id.
 */
namespace BICoreModels.ServiceModels
{
    public class LoadDrataliaViewsByProcessRequest
    {
        public LoadDrataliaViewsByProcessRequest()
        {
        }

        public LoadDrataliaViewsByProcessRequest(string loginToken, string processId)
        {
            LoginToken = loginToken;
            ProcessId = processId;
        }

        public string LoginToken { get; set; }
        public string ProcessId { get; set; }
    }
}
