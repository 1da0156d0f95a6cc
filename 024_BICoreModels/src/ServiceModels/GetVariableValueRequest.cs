/*
 * Requests by login token, environment id and variable id, stored positionally in that order. The
 * empty constructor leaves all three null, so they can be filled property by property.
 */
namespace BICoreModels.ServiceModels
{
    public class GetVariableValueRequest
    {
        public GetVariableValueRequest()
        {
        }

        public GetVariableValueRequest(string loginToken, string envId, string variableId)
        {
            LoginToken = loginToken;
            EnvId = envId;
            VariableId = variableId;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public System.String EnvId
        {
            get;
            set;
        }

        public System.String VariableId
        {
            get;
            set;
        }
    }
}
