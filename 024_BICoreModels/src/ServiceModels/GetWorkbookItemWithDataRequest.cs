/*
 * Asks for a workbook together with its data. It adds an environment id and a list of process ids,
 * which stays null unless the caller sets it.
 */
using System.Collections.Generic;

namespace BICoreModels.ServiceModels
{
    public class GetWorkbookItemWithDataRequest
    {
        public string LoginToken { get; set; }

        public string EnvId { get; set; }

        public string WorkbookId { get; set; }

        public List<string> CachedProcessIds { get; set; }
    }
}
