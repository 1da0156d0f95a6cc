using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Saves a single script for one info page. For several at once, use SaveProcessScriptsRequest.
    /// </summary>
    public class SaveProcessScriptRequest
    {
        #region Constructors (2)

        public SaveProcessScriptRequest()
        {
        }

        /// <summary>
        /// The parameters follow the same order as the plural request, with one entity in place of
        /// the array.
        /// </summary>
        public SaveProcessScriptRequest(string loginToken, string infoPageId, InfoPageScriptEntity scriptEntity)
        {
            LoginToken = loginToken;
            InfoPageId = infoPageId;
            ScriptEntity = scriptEntity;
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
        /// Gets or sets the script.
        /// </summary>
        /// <value>
        /// The script.
        /// </value>
        public InfoPageScriptEntity ScriptEntity { get; set; }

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
