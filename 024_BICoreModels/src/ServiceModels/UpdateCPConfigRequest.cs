/*
 * Sends a CentralPointConfigurationModel with a login token; the model is held by reference, so
 * edits made to it after construction are visible through Config.
 */
using BICoreModels.Models;

namespace BICoreModels.ServiceModels
{
    public class UpdateCPConfigRequest
    {
        #region Constructors (2)

        public UpdateCPConfigRequest()
        {
        }

        public UpdateCPConfigRequest(string loginToken, CentralPointConfigurationModel config)
        {
            LoginToken = loginToken;
            Config = config;
        }

        #endregion Constructors

        #region Properties (2)

        public CentralPointConfigurationModel Config { get; set; }
        public string LoginToken { get; set; }
        #endregion Properties
    }
}
