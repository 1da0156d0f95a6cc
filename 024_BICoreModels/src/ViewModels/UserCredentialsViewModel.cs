/*
 * Carries a central point path, domain, user name, token, product ID, a mode flag and a URL as
 * settable properties.
 */
namespace BICoreModels.ViewModels
{
    public class UserCredentialsViewModel
    {
        public string CentralPointPath { get; set; }
        public string Domain { get; set; }
        public string User { get; set; }
        public string Token { get; set; }
        public string ProductId { get; set; }
        public bool IsSageMode { get; set; }
        public string Url { get; set; }
    }
}
