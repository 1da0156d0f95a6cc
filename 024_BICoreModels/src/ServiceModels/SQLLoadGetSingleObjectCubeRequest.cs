/*
 * Identifies one cube object by the string PsKey together with a login token; the type is
 * Serializable, so runtime serialization stores its two private fields.
 */
using System;
namespace BICoreModels.ServiceModels
{
    [Serializable]
    public class SQLLoadGetSingleObjectCubeRequest
    {
        #region Fields (2)

        private string _loginToken;

        private string _psKey;

        #endregion Fields

        #region Constructors (2)

        public SQLLoadGetSingleObjectCubeRequest()
        {
        }

        /// <summary>
        /// Both arguments are strings, so the compiler does not catch loginToken and psKey passed
        /// in swapped order.
        /// </summary>
        public SQLLoadGetSingleObjectCubeRequest(string loginToken, string psKey)
        {
            this.LoginToken = loginToken;
            this.PsKey = psKey;
        }

        #endregion Constructors

        #region Properties (2)

        public string LoginToken
        {
            get { return _loginToken; }
            set { _loginToken = value; }
        }

        public string PsKey
        {
            get { return _psKey; }
            set { _psKey = value; }
        }

        #endregion Properties
    }
}
