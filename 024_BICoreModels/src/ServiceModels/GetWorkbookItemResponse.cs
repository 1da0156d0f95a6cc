/*
 * Returns one WorkbookView with a success flag and a trace event. It has no constructors, so
 * properties are set one by one.
 */
using BICoreModels.Interfaces;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    public class GetWorkbookItemResponse
    {

        #region Public Properties

        public bool GetWorkbookItemResult { get; set; }

        public WorkbookView WorkbookView { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }

        #endregion Public Properties

    }
}
