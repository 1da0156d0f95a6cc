/*
 * Asks for one report, named by ReportId within environment EnvId and authorized by LoginToken.
 * The three-argument constructor assigns each through its property, and the empty constructor
 * leaves them null. Nothing is validated here.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class GetReportRequest
    {


        private string _loginToken;

        private string _reportId;
        private string _envId;


        public GetReportRequest()
        {
        }

        /// <summary>
        /// The arguments run in the order token, report id, environment id. All three are strings,
        /// so swapping them still compiles.
        /// </summary>
        public GetReportRequest(string loginToken, string reportId,string envId )
        {
            this.LoginToken = loginToken;
            this.ReportId = reportId;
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

       
        public string ReportId
        {
            get
            {
                return this._reportId;
            }
            set
            {
                this._reportId = value;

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
