/*
 * Carries a login token, a cube identifier and a group identifier for fetching the rows of one log
 * group, adding the group identifier to what the cube log-groups request holds.
 */
using System;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Serializable, so runtime serialization uses the three private fields; keeping their names
    /// stable keeps existing serialized data readable.
    /// </summary>
    [System.SerializableAttribute()]
    public class GetOlapLogsGroupRowsRequest
    {
        private string _loginToken;

        private string _cubeId;

        private string _groupId;

        public GetOlapLogsGroupRowsRequest()
        {
        }

        /// <summary>
        /// Stores each argument through its property setter, which writes the matching field with
        /// no check.
        /// </summary>
        public GetOlapLogsGroupRowsRequest(string loginToken, string cubeId, string groupId)
        {
            LoginToken = loginToken;
            CubeId = cubeId;
            GroupId = groupId;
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

        public string GroupId
        {
            get
            {
                return this._groupId;
            }
            set
            {
                this._groupId = value;
            }
        }
    }
}
