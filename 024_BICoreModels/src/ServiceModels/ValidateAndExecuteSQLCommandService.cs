/*
 * Request and response for validating and running a SQL command string in a given environment,
 * data source and process; the response returns only a result flag and a trace event, with no rows
 * or values.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class ValidateAndExecuteSQLCommandRequest
    {
        public ValidateAndExecuteSQLCommandRequest()
        {

        }

        /// <summary>
        /// All five parameters are strings, so arguments in the wrong order still compile; the
        /// order is token, environment, data source, process, command.
        /// </summary>
        public ValidateAndExecuteSQLCommandRequest(string loginToken, string envId, string dsId, string processId, string command)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DsId = dsId;
            ProcessId = processId;
            Command = command;
        }

        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public string EnvId { get; set; }
        public string DsId { get; set; }
        public string ProcessId { get; set; }
        public string Command { get; set; }
    }

    public class ValidateAndExecuteSQLCommandResponse
    {
        /// <summary>
        /// Leaves the flag false and EventEntity null.
        /// </summary>
        public ValidateAndExecuteSQLCommandResponse()
        {
        }

        public ValidateAndExecuteSQLCommandResponse(bool validateAndExecuteSQLCommandResult, IDrataliaTraceEvent eventEntity)
        {
            ValidateAndExecuteSQLCommandResult = validateAndExecuteSQLCommandResult;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateAndExecuteSQLCommandResult { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
