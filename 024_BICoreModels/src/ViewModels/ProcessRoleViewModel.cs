/*
 * A RoleViewModel subtype that declares no members of its own.
 */
namespace BICoreModels.ViewModels
{
    public class ProcessRoleViewModel : RoleViewModel
    {
    }
}
