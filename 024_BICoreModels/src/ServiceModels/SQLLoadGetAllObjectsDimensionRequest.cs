/*
 * Asks for all objects of a dimension for the cube in CubeId, using a login token and passing the
 * IsSTAR_DIMENSION flag as given. Each property is a plain wrapper over its private field.
 */
using System;
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Runtime serialization of this type writes the private fields, so renaming a field changes
    /// the serialized form even if the properties stay the same.
    /// </summary>
    [Serializable]
    public class SQLLoadGetAllObjectsDimensionRequest
    {
        #region Fields (3)

        private string _cubeId;
        private bool _isSTAR_DIMENSION;

        private string _loginToken;

        #endregion Fields

        #region Constructors (2)

        public SQLLoadGetAllObjectsDimensionRequest()
        {
        }

        public SQLLoadGetAllObjectsDimensionRequest(string loginToken, string cubeId, bool isSTAR_DIMENSION)
        {
            this.LoginToken = loginToken;
            this.CubeId = cubeId;
            this.IsSTAR_DIMENSION = isSTAR_DIMENSION;
        }

        #endregion Constructors

        #region Properties (3)

        public string CubeId
        {
            get { return _cubeId; }
            set { _cubeId = value; }
        }

        public bool IsSTAR_DIMENSION
        {
            get { return _isSTAR_DIMENSION; }
            set { _isSTAR_DIMENSION = value; }
        }

        public string LoginToken
        {
            get { return _loginToken; }
            set { _loginToken = value; }
        }

        #endregion Properties
    }
}
