using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response of the GetAuthServiceUserNameAnonymously service method
    /// </summary>
    public class GetAuthServiceUserNameAnonymouslyResponse
    {
        /// <summary>
        /// Default constructor for GetAuthServiceUserNameAnonymouslyResponse class
        /// </summary>
        public GetAuthServiceUserNameAnonymouslyResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getAuthServiceUserNameAnonymouslyResult">The result of the execution of the GetAuthServiceUserNameAnonymously method, initializes the "GetAuthServiceUserNameAnonymouslyResult" property</param>
        /// <param name="drataliaUserName">Contains the mapped Dratalia username, initializes the "DrataliaUserName" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public GetAuthServiceUserNameAnonymouslyResponse(bool getAuthServiceUserNameAnonymouslyResult, string drataliaUserName, IDrataliaTraceEvent eventEntity)
        {
            // The mapped name may be null even when the result is true, because nothing here
            // enforces a link.
            GetAuthServiceUserNameAnonymouslyResult = getAuthServiceUserNameAnonymouslyResult;
            DrataliaUserName = drataliaUserName;
            // The trace event is stored independently of the result.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the GetAuthServiceUserNameAnonymously method
        /// </summary>
        public bool GetAuthServiceUserNameAnonymouslyResult { get; set; }

        /// <summary>
        /// Gets or sets the mapped Dratalia username
        /// </summary>
        public string DrataliaUserName { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
