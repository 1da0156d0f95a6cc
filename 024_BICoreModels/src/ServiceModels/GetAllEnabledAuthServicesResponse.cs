using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response of the GetAllEnabledAuthServices service method
    /// </summary>
    public class GetAllEnabledAuthServicesResponse
    {
        /// <summary>
        /// Default constructor for GetAllEnabledAuthServicesResponse class 
        /// </summary>
        public GetAllEnabledAuthServicesResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getAllEnabledAuthServicesResult">Result of the execution of the GetAllEnabledAuthServices method, initializes the "GetAllEnabledAuthServicesResult" property</param>
        /// <param name="authServices">The list of enabled auth services with some information needed to show them on the login page <see cref="BaseAuthServiceViewModel"/>, initializes the "AuthServices" property</param>
        /// <param name="isEnabledBasicLogin">Represents if the dratalia login should be displayed in login page, initializes the "IsEnabledBasicLogin" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public GetAllEnabledAuthServicesResponse(bool getAllEnabledAuthServicesResult, BaseAuthServiceViewModel[] authServices, bool isEnabledBasicLogin, IDrataliaTraceEvent eventEntity)
        {
            // The array is stored by reference. Null and empty arrays are both accepted.
            GetAllEnabledAuthServicesResult = getAllEnabledAuthServicesResult;
            AuthServices = authServices;
            // IsEnabledBasicLogin is independent of AuthServices. The basic login can be flagged
            // even when the list is empty.
            IsEnabledBasicLogin = isEnabledBasicLogin;
            // The trace event is stored regardless of the outcome.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the GetAllEnabledAuthServices method
        /// </summary>
        public bool GetAllEnabledAuthServicesResult { get; set; }

        /// <summary>
        /// Gets or sets the list of enabled auth services with some information needed to show them on the login page <see cref="BaseAuthServiceViewModel"/>
        /// </summary>
        public BaseAuthServiceViewModel[] AuthServices { get; set; }

        /// <summary>
        /// Gets or sets if the dratalia login should be displayed in login page
        /// </summary>
        public bool IsEnabledBasicLogin { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity used to assess the results of the request
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
