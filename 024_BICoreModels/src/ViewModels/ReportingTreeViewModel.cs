/*
 * Holds a reporting tree's ID and description with the list of its filter definitions.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class ReportingTreeViewModel
    {
        public string Id { get; set; }

        public string Description { get; set; }

        public List<ReportingTreeFilterViewModel> Filters { get; set; }
    }
}
