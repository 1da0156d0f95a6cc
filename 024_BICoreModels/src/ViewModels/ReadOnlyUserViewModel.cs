/*
 * Holds a user's identity, email, general role, and numeric display and edit levels as a flat set
 * of properties.
 */
namespace BICoreModels.ViewModels
{
    public class ReadOnlyUserViewModel
    {
        public string UserID { get; set; }

        public string GeneralRoleName { get; set; }

        public string GeneralRoleID { get; set; }

        public string UserName { get; set; }

        public string Name { get; set; }

        public string Email { get; set; }

        public int DisplayLevel { get; set; }
        public int EditLevel { get; set; }
    }
}
