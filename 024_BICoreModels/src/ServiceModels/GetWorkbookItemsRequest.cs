/*
 * Declares two types in one file: a request that carries only a login token, and a response
 * listing WorkbookView items with a success flag and a trace event.
 */
namespace BICoreModels.ServiceModels
{
    using BICoreModels.BusinessEntities;
    using BICoreModels.Interfaces;
    using BICoreModels.Views;
    using System.Collections.Generic;

    public class GetWorkbookItemsRequest
    {
        #region Public Properties

        public string LoginToken { get; set; }

        #endregion Public Properties
    }

    public class GetWorkbookItemsResponse
    {
        #region Public Properties

        public bool GetWorkbookItemsResult { get; set; }

        public List<WorkbookView> WorkbookItems { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        #endregion Public Properties
    }
}
