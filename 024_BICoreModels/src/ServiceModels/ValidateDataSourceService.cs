/*
 * Request and response for validating a data source named by id within an environment; unlike the
 * ValidateADataSource pair, it sends ids rather than a DataSourceEntity and returns a single flag.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class ValidateDataSourceRequest
    {
        public ValidateDataSourceRequest()
        {

        }

        /// <summary>
        /// Takes three strings as token, environment id and data-source id, copied unchanged into
        /// the properties.
        /// </summary>
        public ValidateDataSourceRequest(string loginToken, string envID, string dataSourceID)
        {
            LoginToken = loginToken;
            EnvID = envID;
            DataSourceID = dataSourceID;
        }

        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public string EnvID { get; set; }
        public string DataSourceID { get; set; }
    }

    public class ValidateDataSourceResponse
    {
        /// <summary>
        /// Leaves ValidateDataSourceResult false and EventEntity null.
        /// </summary>
        public ValidateDataSourceResponse()
        {

        }

        public ValidateDataSourceResponse(bool validateDataSourceResult, IDrataliaTraceEvent eventEntity)
        {
            ValidateDataSourceResult = validateDataSourceResult;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateDataSourceResult { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
