/*
 * Asks for information on several processes at once, sending a login token, an environment id and
 * a List of process ids. The list is kept by reference, and duplicates or an empty list pass
 * through unchecked.
 */
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class GetProcessListInfosRequest
    {
        public GetProcessListInfosRequest()
        {
        }

        public GetProcessListInfosRequest(string loginToken, string envID, List<string> processIds)
        {
            LoginToken = loginToken;
            EnvID = envID;
            ProcessIds = processIds;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String EnvID
        {
            get;
            set;
        }

        public List<string> ProcessIds
        {
            get;
            set;
        }
    }
}
