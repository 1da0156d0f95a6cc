/*
 * Groups a process's ID and description with its list of parameter models. The explicit backing
 * fields behave like auto-properties, so Parameters stays null until it is assigned.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class ProcessParameterPageViewModel
    {
        private List<ProcessParameterViewModel> parameters;
        private string processId;
        private string processDescription;

        public List<ProcessParameterViewModel> Parameters { get => parameters; set => parameters = value; }

        public string ProcessID { get => processId; set => processId = value; }
        public string ProcessDescription { get => processDescription; set => processDescription = value; }
    }
}
