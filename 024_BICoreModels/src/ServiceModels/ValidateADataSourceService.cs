/*
 * Request and response for validating a data source entity: the request pairs a login token with a
 * DataSourceEntity, and the response carries two separate flags, ValidateADataSourceResult and
 * IsValid, plus a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ValidateADataSourceRequest
    {
        public ValidateADataSourceRequest()
        {

        }

        public ValidateADataSourceRequest(string loginToken, DataSourceEntity dataSource)
        {
            LoginToken = loginToken;
            DataSource = dataSource;
        }

        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public DataSourceEntity DataSource { get; set; }
    }

    public class ValidateADataSourceResponse
    {
        public ValidateADataSourceResponse()
        {

        }

        /// <summary>
        /// The first argument fills ValidateADataSourceResult and the second IsValid; both are
        /// bools, so swapping them compiles but reverses their meaning.
        /// </summary>
        public ValidateADataSourceResponse(bool validateDataSourceResult, bool isValid, IDrataliaTraceEvent eventEntity)
        {
            ValidateADataSourceResult = validateDataSourceResult;
            IsValid = isValid;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateADataSourceResult { get; set; }
        public bool IsValid { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
