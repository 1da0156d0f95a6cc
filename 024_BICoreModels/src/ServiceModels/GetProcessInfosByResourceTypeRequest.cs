/*
 * Bundles a login token, an environment id and a process id, all strings, for one lookup. Because
 * all three share a type, the positional constructor accepts them swapped without complaint, so
 * argument order matters.
 */
using System;

namespace BICoreModels.ServiceModels
{
    public class GetProcessInfosByResourceTypeRequest
    {
        public GetProcessInfosByResourceTypeRequest()
        {
        }

        public GetProcessInfosByResourceTypeRequest(string loginToken, string envID, string processId)
        {
            LoginToken = loginToken;
            EnvID = envID;
            ProcessId = processId;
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

        public System.String ProcessId
        {
            get;
            set;
        }
    }
}
