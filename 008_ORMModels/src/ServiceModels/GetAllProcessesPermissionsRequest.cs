/*
 * Carries only a login token for the all-processes-permissions call. The one-argument constructor
 * sets it through the LoginToken property, and the empty constructor leaves it null. No format or
 * emptiness check is applied.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class GetAllProcessesPermissionsRequest
    {

        
        private string _loginToken;



        public GetAllProcessesPermissionsRequest()
        {
        }

        public GetAllProcessesPermissionsRequest(string loginToken)
            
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
