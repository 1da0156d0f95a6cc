/*
 * Links a user or group name and its type to an authorization level ID and a specific ID.
 */
namespace BICoreModels.BusinessEntities
{
    public class GlobalAuthorizationEntity : Interfaces.IGlobalAuthorization
    {
        public int AuthorizationLevelID { get; set; }

        public int SpecificID { get; set; }

        public string UserGroupName { get; set; }

        public GlobalAuthorizationType UserGroupType { get; set; }
    }
}
