namespace BICoreModels.Views
{
    /// <summary>
    /// A username together with its UserType.
    /// </summary>
    public class UsernameAndUserType
    {
        /// <summary>
        /// The username of the user
        /// </summary>
        public string Username { get; set; }

        /// <summary>
        /// The user type of the user
        /// </summary>
        public UserType UserType { get; set; }
    }
}
