/*
 * Gathers a group's global and per-process restriction entries into two arrays.
 */
namespace BICoreModels.ViewModels
{
    public class RestrictionsByGroupViewModel
    {
        public GroupGlobalRestrictionViewModel[] GlobalRestrictions { get; set; }

        public GroupProcessRestrictionViewModel[] ProcessRestrictions { get; set; }
    }
}
