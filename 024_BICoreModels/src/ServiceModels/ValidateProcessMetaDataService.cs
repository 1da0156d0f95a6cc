/*
 * Request and response for validating a BIProcess in an environment; the response returns a result
 * flag, a BIProcess in ValidProcess and a trace event.
 */
using BICoreModels.Interfaces;
using BICoreModels.BusinessEntities;

namespace BICoreModels.ServiceModels
{
    public class ValidateProcessMetaDataRequest
    {
        public ValidateProcessMetaDataRequest()
        {

        }

        /// <summary>
        /// The loginoken parameter fills LoginToken; nothing is checked for null.
        /// </summary>
        public ValidateProcessMetaDataRequest(string loginoken, string envId, BIProcess process)
        {
            LoginToken = loginoken;
            EnvId = envId;
            Process = process;
        }

        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public string EnvId { get; set; }
        public BIProcess Process { get; set; }
    }

    public class ValidateProcessMetaDataResponse
    {
        /// <summary>
        /// Leaves every property null or false.
        /// </summary>
        public ValidateProcessMetaDataResponse()
        {

        }
        /// <summary>
        /// ValidProcess is separate from the request's Process; this constructor stores whatever
        /// BIProcess it is given, which may be null.
        /// </summary>
        public ValidateProcessMetaDataResponse(bool validateProcessMetaDataResult, BIProcess validProcess, IDrataliaTraceEvent eventEntity)
        {
            ValidateProcessMetaDataResult = validateProcessMetaDataResult;
            ValidProcess = validProcess;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateProcessMetaDataResult { get; set; }
        public BIProcess ValidProcess { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
