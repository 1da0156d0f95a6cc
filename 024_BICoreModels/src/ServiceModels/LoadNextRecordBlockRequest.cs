/*
 * Asks for the next block of rows of an already opened statement. It carries the StatementToken
 * from an earlier response and no login token.
 */
namespace BICoreModels.ServiceModels
{
    public class LoadNextRecordBlockRequest
    {
        public LoadNextRecordBlockRequest()
        {
        }

        public LoadNextRecordBlockRequest(string statementToken, int nbElement, bool forceStopLoadingData)
        {
            StatementToken = statementToken;
            NbElement = nbElement;
            ForceStopLoadingData = forceStopLoadingData;
        }

        public string StatementToken { get; set; }
        /// <summary>
        /// Number of elements to return in this block.
        /// </summary>
        public int NbElement { get; set; }
        /// <summary>
        /// When true, it asks the server to stop loading rather than return more rows.
        /// </summary>
        public bool ForceStopLoadingData { get; set; }
        
    }
}
