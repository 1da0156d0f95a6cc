using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response of the GetAuthServiceConfigAnonymously service method
    /// </summary>
    public class GetAuthServiceConfigAnonymouslyResponse
    {
        /// <summary>
        /// Default constructor for GetAuthServiceConfigAnonymouslyResponse class
        /// </summary>
        public GetAuthServiceConfigAnonymouslyResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getAuthServiceConfigAnonymouslyResult">The result of the execution of the GetAuthServiceConfigAnonymously method, initializes the "GetAuthServiceConfigAnonymouslyResult" property</param>
        /// <param name="authService">Represents the returned auth service <see cref="BaseAuthServiceViewModel"/>, initializes the "AuthService" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public GetAuthServiceConfigAnonymouslyResponse(bool getAuthServiceConfigAnonymouslyResult, BaseAuthServiceViewModel authService, IDrataliaTraceEvent eventEntity)
        {
            // AuthService may be null even when the result is true, because nothing here enforces
            // a link.
            GetAuthServiceConfigAnonymouslyResult = getAuthServiceConfigAnonymouslyResult;
            AuthService = authService;
            // The trace event is stored regardless of the outcome.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the GetAuthServiceConfigAnonymously method
        /// </summary>
        public bool GetAuthServiceConfigAnonymouslyResult { get; set; }

        /// <summary>
        /// Gets or sets the returned auth service
        /// </summary>
        public BaseAuthServiceViewModel AuthService { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }

    }
}
