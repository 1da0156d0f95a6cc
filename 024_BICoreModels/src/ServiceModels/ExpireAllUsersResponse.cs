using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Represents the response to a request to expire all users
    /// </summary>
    public class ExpireAllUsersResponse
    {
        /// <summary>
        /// Default constructor for ExpireAllUsersResponse class 
        /// </summary>
        public ExpireAllUsersResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="expireAllUsersResult">Parameter containing the result of ExpireAllUsers operation, initializes the "ExpireAllUsersResult" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public ExpireAllUsersResponse(bool expireAllUsersResult, IDrataliaTraceEvent eventEntity)
        {
            // Both values are stored as passed. The default constructor instead yields false with
            // a null trace event.
            ExpireAllUsersResult = expireAllUsersResult;
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the ExpireAllUsers operation
        /// </summary>
        public bool ExpireAllUsersResult { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
