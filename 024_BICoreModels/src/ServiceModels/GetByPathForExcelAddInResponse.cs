namespace BICoreModels.ServiceModels
{    /// <summary>
    /// Response of the GetByPathForExcelAddIn service method
    /// </summary>
    public class GetByPathForExcelAddInResponse
    {
        /// <summary>
        /// Default constructor for GetByPathForExcelAddInResponse class
        /// </summary>
        public GetByPathForExcelAddInResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes necessary fields for the response
        /// </summary>
        /// <param name="getByPathForExcelAddInResult">The result of the execution of the GetByPathForExcelAddIn method, initializes the "GetByPathForExcelAddInResult" property</param>
        public GetByPathForExcelAddInResponse(BusinessEntities.CentralPointEntityForExcelAddIn getByPathForExcelAddInResult)
        {
            // There is no separate success flag. The entity is the whole result and may be null.
            GetByPathForExcelAddInResult = getByPathForExcelAddInResult;
        }

        /// <summary>
        /// Gets or sets the result of the execution of the GetByPathForExcelAddIn method
        /// </summary>
        public BusinessEntities.CentralPointEntityForExcelAddIn GetByPathForExcelAddInResult { get; set; }
    }
}
