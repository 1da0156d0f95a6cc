namespace BICoreModels.ViewModels
{
    /// <summary>
    /// A file server location reached with a user name and password.
    /// </summary>
    public class FileServerExternalLocationViewModel : BaseExternalLocationViewModel
    {
        public string Password { get; set; } = string.Empty;
    }
}
