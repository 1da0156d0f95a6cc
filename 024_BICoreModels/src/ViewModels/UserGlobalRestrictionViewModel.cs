/*
 * Extends GlobalRestrictionViewModel with a user identifier and inherits its validation.
 */
namespace BICoreModels.ViewModels
{
    public class UserGlobalRestrictionViewModel : GlobalRestrictionViewModel
    {
        public string UserID { get; set; }
    }
}
