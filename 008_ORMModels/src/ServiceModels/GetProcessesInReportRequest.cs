/*
 * Carries a login token, an environment id and a Report object for the processes-in-report call.
 * The three-argument constructor routes each value through its property, and the empty constructor
 * leaves all three null.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class GetProcessesInReportRequest
    {


        private string _loginToken;
        private string _envId;
        
        private Report _report;


        public GetProcessesInReportRequest()
        {
        }

        /// <summary>
        /// The parameter named environmentId ends up in EnvId. The Report reference is stored as
        /// given, not copied, so later changes to that object show through this request.
        /// </summary>
        public GetProcessesInReportRequest(string loginToken, string environmentId, Report report)
        {
            this.LoginToken = loginToken; 

            this.EnvId = environmentId;
           
            this.Report = report;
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
      
        public Report Report
        {
            get
            {
                return this._report;
            }
            set
            {
                this._report = value;

            }
        }
    }
}
