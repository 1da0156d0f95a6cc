using BICoreModels.Interfaces;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The response of the GenerateUpdateBlocksStatement request
    /// </summary>
    public class GenerateUpdateBlocksStatementResponse
    {
        /// <summary>
        /// Default constructor for GenerateUpdateBlocksStatementResponse class
        /// </summary>
        public GenerateUpdateBlocksStatementResponse() { }

        /// <summary>
        /// Overloaded constructor which initializes the necessary fields for the response
        /// </summary>
        /// <param name="generateUpdateBlocksStatementResult">The result of the GenerateUpdateBlocksStatement method execution ,initializes the "GenerateUpdateBlocksStatementResult" property</param>
        /// <param name="statement">The generated SQL query, initializes the "Statement" property</param>
        /// <param name="eventEntity">Represents a Trace Event Entity used to assess the results of the request</param>
        public GenerateUpdateBlocksStatementResponse(bool generateUpdateBlocksStatementResult, string statement, IDrataliaTraceEvent eventEntity)
        {
            // The statement may be null or empty even when the result is true, because nothing
            // here ties them together.
            GenerateUpdateBlocksStatementResult = generateUpdateBlocksStatementResult;
            Statement = statement;
            // The trace event is stored independently of the result.
            EventEntity = eventEntity;
        }

        /// <summary>
        /// Gets or sets the result of the GenerateUpdateBlocksStatement method execution
        /// </summary>
        public bool GenerateUpdateBlocksStatementResult { get; set; }

        /// <summary>
        /// Gets or sets the generated SQL query
        /// </summary>
        public string Statement { get; set; }

        /// <summary>
        /// Gets or sets the Trace Event Entity
        /// </summary>
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
