using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Response of the GetByHostNameForExcelAddIn service method
    /// </summary>
    public class GetByHostNameForExcelAddInResponse
    {
        /// <summary>
        /// Default constructor for GetByHostNameForExcelAddInResponse class 
        /// </summary>
        public GetByHostNameForExcelAddInResponse() { }

        /// <summary>
        /// Gets or sets the result of the execution of GetByHostNameForExcelAddIn method
        /// </summary>
        public ICentralPointForExcelAddIn CentralPointForExcelAddIn { get; set; }
    }
}
