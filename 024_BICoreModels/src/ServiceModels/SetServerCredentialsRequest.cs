using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Sets the credentials profile for one data source within an environment.
    /// </summary>
    public class SetServerCredentialsRequest
    {
        #region Constructors (2)

        public SetServerCredentialsRequest()
        {
        }

        /// <summary>
        /// Three string ids come first, so their order matters. It is token, environment and then
        /// data source.
        /// </summary>
        public SetServerCredentialsRequest(string loginToken, string envID, string dataSourceID, IProfile profile)
        {
            LoginToken = loginToken;
            EnvID = envID;
            DataSourceID = dataSourceID;
            Profile = profile;
        }

        #endregion Constructors

        #region Properties (4)

        /// <summary>
        /// Gets or sets the data source ID.
        /// </summary>
        /// <value>
        /// The data source ID.
        /// </value>
        public string DataSourceID { get; set; }

        /// <summary>
        /// Gets or sets the env ID.
        /// </summary>
        /// <value>
        /// The env ID.
        /// </value>
        public string EnvID { get; set; }

        /// <summary>
        /// Gets or sets the login token.
        /// </summary>
        /// <value>
        /// The login token.
        /// </value>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the profile.
        /// </summary>
        /// <value>
        /// The profile.
        /// </value>
        public IProfile Profile { get; set; }

        #endregion Properties
    }
}
