/*
 * Extends ProcessRestrictionViewModel with a group identifier and nothing else.
 */
namespace BICoreModels.ViewModels
{
    public class GroupProcessRestrictionViewModel : ProcessRestrictionViewModel
    {
        public string GroupID { get; set; }
    }
}
