using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using BICoreModels.ViewModels;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response of the central point retrieval by host name
    /// </summary>
    public class GetByHostNameResponse
    {
        /// <summary>
        /// Default constructor for GetByHostNameResponse class
        /// </summary>
        public GetByHostNameResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getByHostNameResult">Contains the result of the execution, which is indicating if there was a central point with this host name, initializes the "GetByHostNameResult" property</param>
        /// <param name="centralPoint">Represents the retrieved central point, initializes the "CentralPoint" property</param>
        /// <param name="centralPointModel">Represents the retrieved central point converted to <see cref="CentralPointViewModel"/> which will be used for the responses, initializes the "CentralPointModel" property</param>
        public GetByHostNameResponse(bool getByHostNameResult, ICentralPoint centralPoint, CentralPointViewModel centralPointModel)
        {
            // All three values are stored as passed. Nothing here checks that CentralPointModel
            // was converted from CentralPoint.
            GetByHostNameResult = getByHostNameResult;
            CentralPoint = centralPoint;
            // A false result may still come with non-null objects, because the constructor does
            // not enforce consistency.
            CentralPointModel = centralPointModel;
        }

        /// <summary>
        /// Gets or sets the result of the execution, which is indicating if there was a central point with this host name
        /// </summary>
        public bool GetByHostNameResult { get; set; }

        /// <summary>
        /// Gets or sets the retrieved central point
        /// </summary>
        public ICentralPoint CentralPoint { get; set; }

        /// <summary>
        /// Gets or sets the retrieved central point converted to <see cref="CentralPointViewModel"/> which will be used for the responses
        /// </summary>
        public CentralPointViewModel CentralPointModel { get; set; }
    }
}
