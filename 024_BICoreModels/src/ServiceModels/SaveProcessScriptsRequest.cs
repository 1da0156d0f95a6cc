using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Saves several scripts for one info page in one request. Compare SaveProcessScriptRequest,
    /// which saves a single script.
    /// </summary>
    public class SaveProcessScriptsRequest
    {
        #region Constructors (2)

        public SaveProcessScriptsRequest()
        {
        }

        /// <summary>
        /// The script array is kept by reference and is not copied.
        /// </summary>
        public SaveProcessScriptsRequest(string loginToken, string infoPageId, InfoPageScriptEntity[] scriptEntities)
        {
            LoginToken = loginToken;
            InfoPageId = infoPageId;
            ScriptEntities = scriptEntities;
        }

        #endregion Constructors

        #region Properties (3)

        /// <summary>
        /// Gets or sets the info page id.
        /// </summary>
        /// <value>
        /// The info page id.
        /// </value>
        public string InfoPageId { get; set; }

        /// <summary>
        /// Gets or sets the script entities.
        /// </summary>
        /// <value>
        /// The script entities.
        /// </value>
        public InfoPageScriptEntity[] ScriptEntities { get; set; }

        /// <summary>
        /// Gets or sets the login token.
        /// </summary>
        /// <value>
        /// The login token.
        /// </value>
        public string LoginToken { get; set; }

        #endregion Properties
    }
}
