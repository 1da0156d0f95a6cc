/*
 * Holds OLAP settings for a process: slice field, cube identifier, version and two integer Enable
 * settings. It serves both IProcessOlap and IProcessOlap4Vb6. The explicit CubeGuid implementation
 * reads and writes the same public property, so both views always see one value.
 */
#region

using BICoreModels.Interfaces;

#endregion

using Newtonsoft.Json;

namespace BICoreModels.BusinessEntities
{
    public class ProcessOlapEntity : IProcessOlap, IProcessOlap4Vb6
    {
        public ProcessOlapEntity()
        {
            //parameterless constructor is neccessary for Deserialization of XML
        }

        public string SliceField { get; set; } = string.Empty;

        public string CubeGuid { get; set; } = string.Empty;

        #region Implementation of IProcessOlap

        public int Version { get; set; }
        public int EnableDynamicNavigation { get; set; }
        public int EnableScenarios { get; set; }

        #endregion

        #region Implementation of IProcessOlap4Vb6

        string IProcessOlap4Vb6.CubeGuid
        {
            get => CubeGuid.ToString();
            set => CubeGuid = value;
        }

        #endregion
    }
}
