/*
 * Holds a login token in an explicit backing field and, alone among the types in this document, is
 * marked Serializable.
 */
using System;

namespace BICoreModels.ServiceModels
{
    [Serializable]
    public class GetProcessesAvailableToUserRequest
    {
        /// <summary>
        /// Field-based serializers store this field by its name, so renaming it changes the
        /// serialized form.
        /// </summary>
        private string _loginToken;

        public GetProcessesAvailableToUserRequest()
        {
        }

        public GetProcessesAvailableToUserRequest(string loginToken)
        {
            LoginToken = loginToken;
        }

        public System.String LoginToken
        {
            get
            {
                return _loginToken;
            }

            set
            {
                _loginToken = value;
            }
        }
    }
}
