using BICoreModels.Interfaces;
using System.Collections.Generic;
using System.Data;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of the GenerateProcessViewStatement request
    /// </summary>
    public class GenerateProcessViewStatementResponse
    {
        /// <summary>
        /// Default constructor for GenerateProcessViewStatementResponse class
        /// </summary>
        public GenerateProcessViewStatementResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes the necessary fields for the response
        /// </summary>
        /// <param name="generateProcessViewStatementResult">The result of the GenerateProcessViewStatement method execution ,initializes the "GenerateProcessViewStatementResult" property</param>
        /// <param name="statement">The generated SQL query, initializes the "Statement" property</param>
        /// <param name="statementSelectList">The select list of the generated SQL query, initializes the "StatementSelectList" property</param>
        /// <param name="sqlGen">The SQL generator object that was used to generate this query, initializes the "SqlGen" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        /// <param name="bestSlice">The best slice for the query (in case of Smart Cache enabled environment), initializes the "BestSlice" property</param>
        public GenerateProcessViewStatementResponse(bool generateProcessViewStatementResult, string statement, string statementSelectList, ISqlGenerator sqlGen, IDrataliaTraceEvent eventEntity, string bestSlice)
        {
            // The constructor does not set StatementParameters, so it stays null until a caller
            // assigns it separately.
            GenerateProcessViewStatementResult = generateProcessViewStatementResult;
            Statement = statement;
            StatementSelectList = statementSelectList;
            // This keeps the generator instance that produced Statement. Replacing it later does
            // not change the stored Statement text.
            SqlGen = sqlGen;
            EventEntity = eventEntity;
            // BestSlice is stored as passed and may be null.
            BestSlice = bestSlice;
        }

        /// <summary>
        /// Gets or sets the result of the GenerateProcessViewStatement method execution
        /// </summary>
        public bool GenerateProcessViewStatementResult { get; set; }

        /// <summary>
        /// Gets or sets the generated SQL query
        /// </summary>
        public string Statement { get; set; }

        /// <summary>
        /// Gets or sets the select list of the generated SQL query
        /// </summary>
        public string StatementSelectList { get; set; }

        /// <summary>
        /// Gets or sets the SQL generator object that was used to generate this query
        /// </summary>
        public ISqlGenerator SqlGen { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }

        /// <summary>
        /// Gets or sets the best slice for the query(in case of Smart Cache enabled environment)
        /// </summary>
        public string BestSlice { get; set; }

        /// <summary>
        /// Gets or sets the statement parameters info
        /// </summary>
        public IDictionary<string, (object value, DbType type)> StatementParameters { get; set; }
    }
}
