/*
 * Gathers a user's global and per-process restriction entries into two arrays.
 */
namespace BICoreModels.ViewModels
{
    public class RestrictionsByUserViewModel
    {
        public UserGlobalRestrictionViewModel[] GlobalRestrictions { get; set; }

        public UserProcessRestrictionViewModel[] ProcessRestrictions { get; set; }
    }
}
