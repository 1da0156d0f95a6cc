/*
 * Records a restriction string on a process for a named user or group and its type.
 */
namespace BICoreModels.BusinessEntities
{
    public class ProcessRestrictionEntity : BICoreModels.Interfaces.IProcessRestriction
    {
        public string ProcessID { get; set; }
        public string Restriction { get; set; }
        public string UserGroupName { get; set; }

        public ProcessRestrictionType UserGroupType { get; set; }
    }
}
