/*
 * Extends the plain by-resource-type request with a ProcessParametersPageEntity, so parameter
 * values travel along with the login token, environment id and process id.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class GetProcessInfosByResourceTypeWithResolvedParametersRequest
    {
        public GetProcessInfosByResourceTypeWithResolvedParametersRequest()
        {
        }

        /// <summary>
        /// Stores the parameters object by reference, so edits made to it after construction remain
        /// visible through Parameters.
        /// </summary>
        public GetProcessInfosByResourceTypeWithResolvedParametersRequest(string loginToken, string envID, string processId, ProcessParametersPageEntity parameters)
        {
            LoginToken = loginToken;
            EnvID = envID;
            ProcessId = processId;
            Parameters = parameters;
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

        public ProcessParametersPageEntity Parameters
        {
            get;
            set;
        }
    }
}
