/*
 * Request to prefetch blocks for an open statement. It names the statement by its token and lists
 * the ordered groups to expand.
 */
namespace BICoreModels.ServiceModels
{
    public class PreFetchBlocksRecursiveRequest
    {
        public PreFetchBlocksRecursiveRequest()
        { }

        /// <summary>
        /// Stores the arguments; ExpandOrderedGroups keeps the caller's order and may be null.
        /// </summary>
        public PreFetchBlocksRecursiveRequest(string loginToken, string statementToken, string[] expandOrderedGroups)
        {
            LoginToken = loginToken;
            StatementToken = statementToken;
            ExpandOrderedGroups = expandOrderedGroups;
        }

        public string LoginToken { get; set; }
        public string StatementToken { get; set; }
        public string[] ExpandOrderedGroups { get; set; }
    }
}
