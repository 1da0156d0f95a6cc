/*
 * Carries a list of job ids, one OlapJobStatus value and a login token. The single Status field
 * applies to the whole JobIDs list, and the list is stored by reference.
 */
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class ChangeJobsStatusRequest
    {
        public ChangeJobsStatusRequest()
        { 
        
        }

        public ChangeJobsStatusRequest(string loginToken, List<string> jobIDs, OlapJobStatus status)
        {
            LoginToken = loginToken;
            JobIDs = jobIDs;
            Status = status;
        }

        public string LoginToken { get; set; }

        public List<string> JobIDs { get; set; }

        public OlapJobStatus Status { get; set; }
    }
}
