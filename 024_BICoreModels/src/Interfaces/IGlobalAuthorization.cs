/*
 * Links a user or group, typed by GlobalAuthorizationType, to an authorization level and a
 * specific numeric ID.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IGlobalAuthorization
    {
        GlobalAuthorizationType UserGroupType { get; set; }

        string UserGroupName { get; set; }

        int AuthorizationLevelID { get; set; }

        int SpecificID { get; set; }
    }
}
