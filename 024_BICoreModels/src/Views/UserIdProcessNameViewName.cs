namespace BICoreModels.Views
{
    /// <summary>
    /// Contains the reference keys (for a specific user) that identify a view.
    /// These keys include the process and view name for the requested user and language code.
    /// This is a pure data structure and has no behaviors.
    /// </summary>    
    public class UserIdProcessNameViewName
    {
        public string UserId { get; set; }
        public string ViewName { get; set; }
        public string ProcessName { get; set; }
        public string LanguageCode { get; set; }
        public string EmailAddress { get; set; }

        /// <summary>
        /// Used to select query based on email address or userid
        /// true: query with email address
        /// false: query with userid
        /// </summary>
        public bool IsGetByEmail { get; set; }

        /// <summary>
        /// Used to select query based on executed app, this is used to select appropriately 
        /// query with app permission pair given
        /// true: should use app permission to filter teams
        /// false: should not use app permission to filter teams
        /// </summary>
        public bool IsGetByApp { get; set; }

    }
}
