/*
 * User roles: normal, admin, viewer, distribution and system manager.
 */
namespace BICoreModels
{
    public enum UserType
    {
        Normal_User,
        ADMIN_User,
        Viewer_User,
        Distribution,
        System_Manager_User
    }
}
