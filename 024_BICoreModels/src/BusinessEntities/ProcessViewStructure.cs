/*
 * Pairs a process with a view so the two can be passed around as a single object.
 */
using System.Text.Json.Serialization;

namespace BICoreModels.BusinessEntities
{
    public class ProcessViewStructure
    {
        public BIProcess Process { get; set; }

        public ViewEntity View { get; set; }

        public ProcessViewStructure()
        {
        }

        public ProcessViewStructure(BIProcess process, ViewEntity view)
        {
            Process = process;
            View = view;
        }
    }
}
