namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents the general settings of a user
    /// </summary>
    public class GeneralSettingsViewModel
    {
        public string UserName { get; set; }

        public string Email { get; set; }

        public string ProfilePicture { get; set; }
    }
}
