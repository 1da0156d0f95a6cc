/*
 * Declares a request that lists workbook ids with a login token, and a response that maps string
 * keys to lists of process ids, with process descriptions and a trace event.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.BusinessEntities;
    using System.Collections.Generic;

    public class GetWorkbookProcessIdsRequest
    {
        #region Public Properties

        public string LoginToken { get; set; }

        public List<string> WorkbookIds { get; set; }

        #endregion Public Properties
    }

    public class GetWorkbookProcessIdsResponse
    {
        #region Public Properties

        public bool GetWorkbookProcessEnvironmentIdsResult { get; set; }

        public BICoreModels.Interfaces.IDrataliaTraceEvent EventEntity { get; set; }

        /// <summary>
        /// Nothing here states whether every requested workbook id shows up as a key, so callers
        /// should handle missing keys.
        /// </summary>
        public Dictionary<string, List<string>> ProcessIds { get; set; }

        public Dictionary<string, string> ProcessDescriptions { get; set; }

        #endregion Public Properties
    }
}
