/*
 * Carries only a login token for the call that returns global permissions as enum values. The
 * one-argument constructor sets it through the property, and the empty constructor leaves it null.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class GetGlobalPermissionsAsEnumRequest
    {


        private string _loginToken;
         


        public GetGlobalPermissionsAsEnumRequest()
        {
        }

        public GetGlobalPermissionsAsEnumRequest(string loginToken
             
            )
        {
            this.LoginToken = loginToken; 
        }


        public string LoginToken
        {
            get
            {
                return this._loginToken;
            }
            set
            {
                this._loginToken = value;

            }
        }
    }
}
