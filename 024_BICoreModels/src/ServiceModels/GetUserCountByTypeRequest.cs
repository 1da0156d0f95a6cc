/*
 * Sends a login token and a List of UserType values. The list is kept by reference, and an empty
 * list or one with duplicates passes through unchecked.
 */
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class GetUserCountByTypeRequest
    {
        public GetUserCountByTypeRequest()
        {
        }

        public GetUserCountByTypeRequest(string loginToken, List<UserType> userTypes)
        {
            LoginToken = loginToken;
            UserTypes = userTypes;
        }

        public System.String LoginToken
        {
            get;
            set;
        }

        public List<UserType> UserTypes
        {
            get;
            set;
        }
    }
}
