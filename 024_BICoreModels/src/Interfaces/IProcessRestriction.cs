/*
 * A per-process restriction string tied to a user or group identified by ProcessRestrictionType
 * and name.
 */
namespace BICoreModels.Interfaces
{
    using BICoreModels.Enums;

    public interface IProcessRestriction
    {
        string ProcessID { get; set; }

        ProcessRestrictionType UserGroupType { get; set; }

        string UserGroupName { get; set; }

        string Restriction { get; set; }
    }
}
