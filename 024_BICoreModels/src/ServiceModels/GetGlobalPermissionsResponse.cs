/*
 * Returns the global permissions as a string array, with a success flag and a trace event; its
 * request sends only a login token.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetGlobalPermissionsResponse
    /// </summary>
    public class GetGlobalPermissionsResponse
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetGlobalPermissionsResponse()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="getGlobalPermissionsResult"></param>
        /// <param name="permissions"></param>
        /// <param name="eventEntity"></param>
        public GetGlobalPermissionsResponse(bool getGlobalPermissionsResult, string[] permissions, IDrataliaTraceEvent eventEntity)
        {
            // Stores the arguments unchanged; the permissions array is shared with the caller and
            // may be null or empty without any check here.
            GetGlobalPermissionsResult = getGlobalPermissionsResult;
            Permissions = permissions;
            EventEntity = eventEntity;
        }


        /// <summary>
        /// A default instance has this false and Permissions and EventEntity null.
        /// </summary>
        public bool GetGlobalPermissionsResult { get; set; }
        public string[] Permissions { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
