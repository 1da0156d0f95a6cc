using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response for returning all view ids from the given process id
    /// </summary>
    public class GetAllViewsIDsByProcessIDResponse
    {
        /// <summary>
        /// Default constructor for GetAllViewsIDsByProcessIDResponse class 
        /// </summary>
        public GetAllViewsIDsByProcessIDResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary class fields
        /// </summary>
        /// <param name="getAllViewsIDsByProcessIDResult">The method returns a result, initializes the "GetAllViewsIDsByProcessIDResult" property</param>
        /// <param name="data">Returned data, initializes the "Data" property</param>
        public GetAllViewsIDsByProcessIDResponse(bool getAllViewsIDsByProcessIDResult, object[] data)
        {
            // Data is an untyped object array, so consumers must cast each id themselves. It is
            // shared by reference.
            GetAllViewsIDsByProcessIDResult = getAllViewsIDsByProcessIDResult;
            Data = data;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the current service method
        /// </summary>
        public bool GetAllViewsIDsByProcessIDResult { get; set; }

        /// <summary>
        /// Gets or sets the returned data containing all view ids for the given process id
        /// </summary>
        public object[] Data { get; set; }
    }
}
