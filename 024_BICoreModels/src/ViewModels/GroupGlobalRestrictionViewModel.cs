/*
 * Extends GlobalRestrictionViewModel with a group identifier and inherits its validation
 * unchanged.
 */
namespace BICoreModels.ViewModels
{
    public class GroupGlobalRestrictionViewModel : GlobalRestrictionViewModel
    {
        public string GroupID { get; set; }
    }
}
