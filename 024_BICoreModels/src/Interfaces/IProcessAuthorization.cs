/*
 * Per-process authorization: binds a user or group, typed by ProcessAuthorizationType, to an
 * authorization level and specific ID.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IProcessAuthorization
    {
        string ProcessID { get; set; }

        ProcessAuthorizationType UserGroupType { get; set; }

        string UserGroupName { get; set; }

        int AuthorizationLevelID { get; set; }

        int SpecificID { get; set; }
    }
}
