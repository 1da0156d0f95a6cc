/*
 * Carries a login token and a cube identifier for fetching the log groups of an OLAP cube, each
 * kept in an explicit private field behind a property.
 */
using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Marked serializable, so runtime serialization captures the private fields below by name;
    /// renaming them changes the serialized shape.
    /// </summary>
    [System.SerializableAttribute()]
    public class GetOlapCubeLogsGroupsRequest
    {
        private string _loginToken;

        private string _cubeId;

        public GetOlapCubeLogsGroupsRequest()
        {
        }

        /// <summary>
        /// Routes both arguments through the property setters, which simply store them in the
        /// fields with no check.
        /// </summary>
        public GetOlapCubeLogsGroupsRequest(string loginToken, string cubeId)
        {
            LoginToken = loginToken;
            CubeId = cubeId;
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

        public string CubeId
        {
            get
            {
                return this._cubeId;
            }
            set
            {
                this._cubeId = value;
            }
        }
    }
}
