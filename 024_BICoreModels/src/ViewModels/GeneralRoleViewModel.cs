/*
 * A RoleViewModel subtype that adds no members of its own.
 */
namespace BICoreModels.ViewModels
{
    public class GeneralRoleViewModel : RoleViewModel
    {
    }
}
