/*
 * Records how an installed object's ID maps to a GUID, together with its object type, version and
 * installed version.
 */
namespace BICoreModels.BusinessEntities
{
    public class CentralPointObjectIDToGuidMapping
    {
        public string ID { get; set; }
        public string Guid { get; set; }   
        public string Version { get; set; }
        public InstallationObjectType Type { get; set; }
        public string InstalledVersion { get; set; }
        public CentralPointObjectIDToGuidMapping() { }
        /// <summary>
        /// Assigns each argument to the property of the same name without checks, so nulls pass
        /// straight through.
        /// </summary>
        public CentralPointObjectIDToGuidMapping(string id, string guid, string version, InstallationObjectType type, string installedVersion)
        {
            ID = id;
            Guid = guid;
            Version = version;
            Type = type;
            InstalledVersion = installedVersion;
        }
    }
}
