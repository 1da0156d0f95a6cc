/*
 * Grants a user or group, named together with its type, an authorization level on a process, along
 * with a specific ID.
 */
namespace BICoreModels.BusinessEntities
{
    public class ProcessAuthorizationEntity : BICoreModels.Interfaces.IProcessAuthorization
    {
        public int AuthorizationLevelID { get; set; }

        public string ProcessID { get; set; }

        public int SpecificID { get; set; }

        public ProcessAuthorizationType UserGroupType { get; set; }

        public string UserGroupName { get; set; }
    }
}
