/*
 * Asks for one dimension object by its numeric PlKey within the cube named in CudeId, with a login
 * token; the type is Serializable over its private fields.
 */
using System;
namespace BICoreModels.ServiceModels
{
    [Serializable]
    public class SQLLoadGetSingleObjectDimensionRequest
    {
        #region Fields (3)

        private string _cudeId;
        /// <summary>
        /// A plain long, so an unset key reads as 0 rather than null.
        /// </summary>
        private long _plKey;

        private string _loginToken;

        #endregion Fields

        #region Constructors (2)

        public SQLLoadGetSingleObjectDimensionRequest()
        {
        }

        /// <summary>
        /// The parameter order is login token, key, then cube ID, unlike the all-objects request,
        /// which takes the cube ID second.
        /// </summary>
        public SQLLoadGetSingleObjectDimensionRequest(string loginToken, long plKey, string cudeId)
        {
            this.LoginToken = loginToken;
            this.PlKey = plKey;
            this.CudeId = cudeId;
        }

        #endregion Constructors

        #region Properties (3)

        public string CudeId
        {
            get { return _cudeId; }
            set { _cudeId = value; }
        }

        public long PlKey
        {
            get { return _plKey; }
            set { _plKey = value; }
        }

        public string LoginToken
        {
            get { return _loginToken; }
            set { _loginToken = value; }
        }

        #endregion Properties
    }
}
