/*
 * Lists every FeatureEnum name and maps version strings to the features that each version
 * introduces; the constructor fills the map once.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace BICoreModels.BusinessEntities
{
    public sealed class FeatureTagEntity
    {
        /// <summary>
        /// Read from the enum itself, so it always covers every FeatureEnum member.
        /// </summary>
        public List<string> FeatureTags { get; } = Enum.GetNames(typeof(FeatureEnum)).ToList();
        public Dictionary<string, List<FeatureEnum>> FeatureInVersions { get; } = new();

        // Add new versions here when needed! Please remember to add features in a sequential order!
        public FeatureTagEntity()
        {
            // Dictionary.Add throws on a repeated key, so each version string may appear only
            // once.
            FeatureInVersions.Add("6.3", new List<FeatureEnum>
                { FeatureEnum.GLOBAL_PARAMETERS });
            FeatureInVersions.Add("7.0", new List<FeatureEnum>
                { FeatureEnum.IMPORT_V2, FeatureEnum.SECURITY_AND_LICENCE, FeatureEnum.SUGGESTED_LINKS });
            FeatureInVersions.Add("7.1", new List<FeatureEnum>
                { FeatureEnum.OLAP_MANAGER_2_0 });
        }
    }
}
