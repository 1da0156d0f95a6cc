/*
 * Holds a process's parameters page: its id, description and parameter list. The constructor
 * supplies an empty list and an empty id.
 */
#region

using System.Collections.Generic;
using System.Linq;
using BICoreModels.Interfaces;

#endregion

namespace BICoreModels.BusinessEntities
{
    public class ProcessParametersPageEntity : IProcessParametersPage
    {
        public ProcessParametersPageEntity()
        {
            Parameters = new List<ProcessParameterEntity>();
            ProcessID = string.Empty;
        }

        public string ProcessID { get; set; }

        public string ProcessDescription { get; set; }

        public List<ProcessParameterEntity> Parameters { get; set; }

        public ProcessParametersPageEntity DeepCopy()
        {
            var copy = new ProcessParametersPageEntity();
            copy.ProcessID = ProcessID;
            copy.ProcessDescription = ProcessDescription;

            // Each parameter is copied through its own DeepCopy, so the copy's list and items are
            // independent. A null source list leaves the copy with the empty list from its
            // constructor, not null.
            if (Parameters != null)
                copy.Parameters = Parameters.Select(p => p.DeepCopy()).ToList();

            return copy;
        }
    }
}
