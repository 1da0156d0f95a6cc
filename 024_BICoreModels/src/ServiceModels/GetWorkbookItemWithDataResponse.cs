/*
 * Returns a workbook view along with the process and environment ids, writeback entity references
 * and process parameters tied to it. The two parameter lists are kept apart, one for parameters
 * used in formulas and one for those used in views.
 */
using BICoreModels.Interfaces;
using BICoreModels.ViewModels.Workbook.Writeback;
using BICoreModels.ViewModels;
using System.Collections.Generic;
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    public class GetWorkbookItemWithDataResponse
    {
        public bool GetWorkbookItemWithDataResult { get; set; }

        public WorkbookView WorkbookView { get; set; }

        public IDrataliaTraceEvent EventEntity { get; set; }
        public List<string> ProcessIds { get; set; }

        public List<string> EnvIds { get; set; }

        public List<WritebackEntityRef> WritebackEntities { get; set; }

        /// <summary>
        /// The tuple items have no names, so they read as Item1 and Item2; nothing here says which
        /// of the two is the process id.
        /// </summary>
        public List<(string, string)> ProcessAndEnvIdsLink { get; set; }

        public List<ProcessParameterPageViewModel> ProcessParametersUsedInFormulas { get; set; }

        public List<ProcessParameterPageViewModel> ProcessParametersUsedInViews { get; set; }
    }
}
