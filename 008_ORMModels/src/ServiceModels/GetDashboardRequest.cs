/*
 * Asks for one dashboard, named by DashboardId within environment EnvId and authorized by
 * LoginToken. The three-argument constructor assigns each value through its property, and the
 * empty constructor leaves all three null. No value is checked here.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class GetDashboardRequest
    {


        private string _loginToken;

        private string _dashboardId;
        private string _envId;


        public GetDashboardRequest()
        {
        }

        /// <summary>
        /// The arguments run in the order token, dashboard id, environment id. All three are
        /// strings, so swapping the two ids still compiles and would simply fetch the wrong thing.
        /// </summary>
        public GetDashboardRequest(string loginToken, string dashboardId,string envId )
        {
            this.LoginToken = loginToken;
            this.DashboardId = dashboardId;
            this.EnvId = envId;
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

       
        public string DashboardId
        {
            get
            {
                return this._dashboardId;
            }
            set
            {
                this._dashboardId = value;

            }
        }
        
        public string EnvId
        {
            get
            {
                return this._envId;
            }
            set
            {
                this._envId = value;

            }
        }





    }
}
