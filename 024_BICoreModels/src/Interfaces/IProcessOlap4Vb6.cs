/*
 * Same members as IProcessOlap except Version, declared separately rather than as a base
 * interface.
 */
namespace BICoreModels.Interfaces
{
    public interface IProcessOlap4Vb6
    {
        string CubeGuid { get; set; }

        string SliceField { get; set; }

        int EnableScenarios { get; set; }

        int EnableDynamicNavigation { get; set; }
    }
}
