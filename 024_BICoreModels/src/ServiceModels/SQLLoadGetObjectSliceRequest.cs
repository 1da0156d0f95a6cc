/*
 * Asks for a slice of objects from the cube in CubeId, keyed by the nullable PlKey, under a login
 * token. It is marked Serializable, so its private fields make up the serialized shape.
 */
using System;
namespace BICoreModels.ServiceModels
{
    [Serializable]
    public class SQLLoadGetObjectSliceRequest
    {
        #region Fields (3)

        private string _cubeId;

        private string _loginToken;

        /// <summary>
        /// Nullable here, so a request can carry no PlKey at all; the single-object dimension
        /// request uses a plain long that defaults to 0.
        /// </summary>
        private long? _plKey;

        #endregion Fields

        #region Constructors (2)

        public SQLLoadGetObjectSliceRequest()
        {
        }

        public SQLLoadGetObjectSliceRequest(string loginToken, long? plKey, string cubeId)
        {
            this.LoginToken = loginToken;
            this.PlKey = plKey;
            this.CubeId = cubeId;
        }

        #endregion Constructors

        #region Properties (3)

        public string CubeId
        {
            get { return _cubeId; }
            set { _cubeId = value; }
        }

        public long? PlKey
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
