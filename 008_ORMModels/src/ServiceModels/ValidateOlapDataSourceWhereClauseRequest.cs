/*
 * Carries a login token, an environment id and the OlapDataSource for the where-clause validation
 * call. The three-argument constructor routes each value through its property, and the empty
 * constructor leaves all three null. This class performs no validation itself.
 */
using BICoreModels.Interfaces;
using ORMModels.DomainModels;

namespace ORMModels.ServiceModels
{
    public class ValidateOlapDataSourceWhereClauseRequest
    {


        private string _loginToken;
        private string _envId;
        
        private OlapDataSource _olapDataSource;


        public ValidateOlapDataSourceWhereClauseRequest()
        {
        }

        /// <summary>
        /// The arguments run in the order token, environment id, data source. The OlapDataSource
        /// reference is stored as given, so later changes to that object show through this request.
        /// </summary>
        public ValidateOlapDataSourceWhereClauseRequest(string loginToken,string envId, OlapDataSource olapDataSource)
        {
            this.LoginToken = loginToken;
            this.EnvId = envId;  
            this.OlapDataSource = olapDataSource;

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
        
        public OlapDataSource OlapDataSource
        {
            get
            {
                return this._olapDataSource;
            }
            set
            {
                this._olapDataSource = value;

            }
        }
    }
}
