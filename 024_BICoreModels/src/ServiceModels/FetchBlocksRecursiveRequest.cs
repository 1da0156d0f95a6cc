using System.Linq;

namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// The request used to Fetch all pages of an Olap report
    /// </summary>
    public class FetchBlocksRecursiveRequest
    {
        /// <summary>
        /// Default constructor for FetchBlocksRecursiveRequest class
        /// </summary>
        public FetchBlocksRecursiveRequest() { }

        /// <summary>
        /// Overloaded constructor which initializes the necessary fields for the request
        /// </summary>
        /// <param name="loginToken">The unique identifier of the user</param>
        /// <param name="statementToken">The unique identifier of current Olap statement, initializes the "StatementToken" property</param>
        /// <param name="dataIndex">The starting point from which to fetch all lines(at the first fetch the value should be 0), initializes the "DataIndex" property</param>
        /// <param name="dataSize">The maximum amount of lines that the request will return, initializes the "DataSize" property</param>
        public FetchBlocksRecursiveRequest(string loginToken, string statementToken, int dataIndex, int dataSize)
        {
            // Nothing enforces a non-negative index or a positive size. Per the parameter note,
            // the first fetch uses DataIndex 0.
            LoginToken = loginToken;
            StatementToken = statementToken;
            DataIndex = dataIndex;
            // DataSize caps how many lines one call returns. For example, index 0 with size 500
            // asks for lines 0 to 499.
            DataSize = dataSize;
        }

        /// <summary>
        /// Gets or sets the unique identifier of the user
        /// </summary>
        public string LoginToken { get; set; }

        /// <summary>
        /// Gets or sets the unique identifier of the Olap statement
        /// </summary>
        public string StatementToken { get; set; }

        /// <summary>
        /// Gets or sets the starting point from which to fetch
        /// </summary>
        public int DataIndex { get; set; }

        /// <summary>
        /// Gets or sets the maximum amount of lines that the request will return
        /// </summary>
        public int DataSize { get; set; }

    }
}
