using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response of the GetByPath service method
    /// </summary>
    public class GetByPathResponse
    {
        /// <summary>
        /// Default constructor for GetByPathResponse class
        /// </summary>
        public GetByPathResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getByPathResult">The result of the execution of the GetByPath method, initializes the "GetByPathResult" property</param>
        /// <param name="centralPoint">The returned central point, initializes the "CentralPoint" property</param>
        public GetByPathResponse(bool getByPathResult, ICentralPoint centralPoint) 
        {
            // A true result does not guarantee a non-null CentralPoint, because nothing ties the
            // two together.
            GetByPathResult = getByPathResult;
            // The central point instance is kept by reference.
            CentralPoint = centralPoint;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the GetByPath method
        /// </summary>
        public bool GetByPathResult { get; set; }

        /// <summary>
        /// Gets or sets the returned central point
        /// </summary>
        public ICentralPoint CentralPoint { get; set; }
    }
}
