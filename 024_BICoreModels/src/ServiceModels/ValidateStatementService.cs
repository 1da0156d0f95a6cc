/*
 * Request and response for validating a SQL statement in an environment, data source and process,
 * with an optional select list and parameters typed by DbType; the response returns one flag and a
 * trace event.
 */
using System;
using System.Collections.Generic;
using System.Data;
using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    public class ValidateStatementRequest
    {
        public ValidateStatementRequest()
        {

        }

        /// <summary>
        /// StatementParameters defaults to null, so a request built without it carries a null
        /// dictionary rather than an empty one.
        /// </summary>
        public ValidateStatementRequest(string loginToken, string envId, string dataSourceId, string processId, string statement, string statementSelectList,
            IDictionary<string, (object Value, DbType Type)> statementParameters = null)
        {
            LoginToken = loginToken;
            EnvId = envId;
            DataSourceId = dataSourceId;
            ProcessId = processId;
            Statement = statement;
            StatementSelectList = statementSelectList;
            StatementParameters = statementParameters;


        }



        //
        // Common
        //
        public string LoginToken { get; set; }

        //
        // Service Specific
        //
        public string EnvId { get; set; }
        public string DataSourceId { get; set; }
        public string ProcessId { get; set; }
        public string Statement { get; set; }
        public string StatementSelectList { get; set; }
        /// <summary>
        /// Each entry maps a string key to a tuple of the value and its DbType, such as (42,
        /// DbType.Int32).
        /// </summary>
        public IDictionary<string, (object Value, DbType Type)> StatementParameters { get; set; }

    }

    public class ValidateStatementResponse
    {
        /// <summary>
        /// Leaves ValidateStatementResult false and EventEntity null.
        /// </summary>
        public ValidateStatementResponse()
        {

        }

        public ValidateStatementResponse(bool validateStatementResult, IDrataliaTraceEvent eventEntity)
        {
            ValidateStatementResult = validateStatementResult;
            EventEntity = eventEntity;
        }

        //
        // Service Specific
        //
        public bool ValidateStatementResult { get; set; }

        //
        // Common
        //
        //
        // Dratalia Trace Structure
        //
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
