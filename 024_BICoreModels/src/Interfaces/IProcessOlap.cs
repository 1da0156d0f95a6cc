/*
 * OLAP settings of a process: cube GUID as a string, slice field, two int flags and a version.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessOlap
    {
        string CubeGuid { get; set; }

        string SliceField { get; set; }

        int EnableScenarios { get; set; }

        int EnableDynamicNavigation { get; set; }

        int Version { get; set; }
    }
}
