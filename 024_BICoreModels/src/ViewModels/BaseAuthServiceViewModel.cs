/*
 * Fields shared by authentication service settings, with virtual ServiceType and HasSecret.
 */
namespace BICoreModels.ViewModels
{
    public class BaseAuthServiceViewModel
    {
        public string Id { get; set; }
        public string Description { get; set; }
        public virtual AuthenticationServiceType ServiceType { get; set; }
        public virtual bool HasSecret { get; set; }
        public bool IsEnabled { get; set; }
        public bool AdminOnly { get; set; }
        /// <summary>
        /// Remember-me is allowed unless it is turned off.
        /// </summary>
        public bool AllowRememberMe { get; set; } = true;
    }
}
