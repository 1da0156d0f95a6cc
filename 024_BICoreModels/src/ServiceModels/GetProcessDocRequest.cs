/*
 * Carries a login token and a unique-document identifier view model for requesting the documents
 * of a process.
 */
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// GetProcessDocRequest
    /// </summary>
    public class GetProcessDocRequest
    {
        /// <summary>
        /// Constructor
        /// </summary>
        public GetProcessDocRequest()
        {

        }

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="loginToken"></param>
        /// <param name="uniqueID"></param>
        public GetProcessDocRequest(string loginToken, UniqueDocumentIDViewModel uniqueID)
        {
            // Stores the identifier object by reference, so changes the caller makes to it
            // afterwards are seen by this request.
            LoginToken = loginToken;
            UniqueID = uniqueID;
        }

        public string LoginToken { get; set; }
        public UniqueDocumentIDViewModel UniqueID { get; set; }
    }
}
