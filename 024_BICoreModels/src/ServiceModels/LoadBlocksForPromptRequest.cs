/*
 * Defines the request and response for loading data behind a prompt field. The request carries the
 * token, environment and data source ids, the BIProcess and the PromptFieldEntity to fill. The
 * response carries the result as a JSON string together with the server culture, which describes
 * how that text was formatted.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using Newtonsoft.Json.Linq;

namespace BICoreModels.ServiceModels
{
    public class LoadBlocksForPromptRequest
    {
        public LoadBlocksForPromptRequest()
        {
        }

        /// <summary>
        /// Copies each argument into its property and does no checking or cloning.
        /// </summary>
        public LoadBlocksForPromptRequest(string loginToken, string envID, string dsid, BIProcess process,
            PromptFieldEntity promptView)
        {
            LoginToken = loginToken;
            EnvID = envID;
            Dsid = dsid;
            Process = process;
            PromptView = promptView;
        }

        public string LoginToken { get; set; }
        public string EnvID { get; set; }
        public string Dsid { get; set; }
        public BIProcess Process { get; set; }
        public PromptFieldEntity PromptView { get; set; }
    }

    public class LoadBlocksForPromptResponse
    {
        public LoadBlocksForPromptResponse()
        {
        }

        /// <summary>
        /// The argument order is result flag, JSON text, server culture, trace event. Because every
        /// argument after the flag is a reference type, a swapped pair of nulls would still
        /// compile.
        /// </summary>
        public LoadBlocksForPromptResponse(bool loadBlocksForPromptResult, string json,
            CaltetixCultureInfo currentServerCulture, IDrataliaTraceEvent eventEntity)
        {
            LoadBlocksForPromptResult = loadBlocksForPromptResult;
            Json = json;
            CurrentServerCulture = currentServerCulture;
            EventEntity = eventEntity;
        }

        public bool LoadBlocksForPromptResult { get; set; }
        public string Json { get; set; }
        public CaltetixCultureInfo CurrentServerCulture { get; set; }
        public IDrataliaTraceEvent EventEntity { get; set; }
    }
}
