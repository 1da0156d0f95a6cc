using System;
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Serializable request for one object by its string key.
    /// </summary>
    [Serializable]
    public class SQLLoadGetSingleObjectRequest
    {
        #region Fields (2)

        private string _loginToken;

        private string _psKey;

        #endregion Fields

        #region Constructors (2)

        /// <summary>
        /// Leaves both strings null until they are set.
        /// </summary>
        public SQLLoadGetSingleObjectRequest()
        {
        }

        /// <summary>
        /// Both arguments are strings and swapping them compiles, so keep the token first.
        /// </summary>
        public SQLLoadGetSingleObjectRequest(string loginToken, string psKey)
        {
            this.LoginToken = loginToken;
            this.PsKey = psKey;
        }

        #endregion Constructors

        #region Properties (2)

        /// <summary>
        /// Gets or sets the login token.
        /// </summary>
        /// <value>
        /// The login token.
        /// </value>
        public string LoginToken
        {
            get { return _loginToken; }
            set { _loginToken = value; }
        }

        /// <summary>
        /// Gets or sets the ps key.
        /// </summary>
        /// <value>
        /// The ps key.
        /// </value>
        public string PsKey
        {
            get { return _psKey; }
            set { _psKey = value; }
        }

        #endregion Properties
    }
}
