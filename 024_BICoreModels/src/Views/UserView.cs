namespace BICoreModels.Views
{
    /// <summary>
    /// User View Model
    /// </summary>
    public class UserView
    {
        /// <summary>
        /// User Id property
        /// </summary>
        public string UserID { get; set; }

        /// <summary>
        /// Name of the user property
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// User Name property
        /// </summary>
        public string UserName { get; set; }

        /// <summary>
        /// Email id property
        /// </summary>
        public string Email { get; set; }

        /// <summary>
        /// Property to store the display level
        /// </summary>
        public int DisplayLevel { get; set; }

        /// <summary>
        /// Property to store the Edit Level
        /// </summary>
        public int EditLevel { get; set; }

        /// <summary>
        /// Property to store the language code
        /// </summary>
        public string LanguageCode { get; set; }

        /// <summary>
        /// Property to store the language description
        /// </summary>
        public string LanguageDescription { get; set; }

        /// <summary>
        /// Property to store culture code
        /// </summary>
        public string CultureCode { get; set; }

        /// <summary>
        /// Is approved property
        /// </summary>
        public bool IsApproved { get; set; }

        /// <summary>
        /// Is locked out property
        /// </summary>
        public bool IsLockedOut { get; set; }

        /// <summary>
        /// Role Id property
        /// </summary>
        public string GeneralRoleID { get; set; }

        /// <summary>
        /// Role name property
        /// </summary>
        public string GeneralRoleName { get; set; }

        /// <summary>
        /// Role Id property
        /// </summary>
        public string DefaultProcessRoleID { get; set; }

        /// <summary>
        /// Role name property
        /// </summary>
        public string DefaultProcessRoleName { get; set; }

        /// <summary>
        /// Is active directory user
        /// </summary>
        public bool IsActiveDirectoryUser { get; set; }

        /// <summary>
        /// The user Type
        /// </summary>
        public UserType UserType { get; set; }

        /// <summary>
        /// Gets/Sets expired
        /// </summary>
        public bool Expired { get; set; }

        /// <summary>
        /// Gets/Sets worksheet Auto-Grey Tones
        /// </summary>
        public bool WorksheetAutoGreyTones { get; set; }

        /// <summary>
        /// Windows domain name for users authenticated with Windows (AD + Windows authentication)
        /// </summary>
        public string WindowsDomainName { get; set; }

        /// <summary>
        /// Gets/Sets Optional Field 1
        /// </summary>
        public string OptionalField1 { get; set; }

        /// <summary>
        /// Gets/Sets Optional Field 2
        /// </summary>
        public string OptionalField2 { get; set; }

        /// <summary>
        /// Gets/Sets Optional Field 3
        /// </summary>
        public string OptionalField3 { get; set; }

        /// <summary>
        /// Gets/Sets Optional Field 4
        /// </summary>
        public string OptionalField4 { get; set; }

        /// <summary>
        /// Gets/Sets Optional Field 5
        /// </summary>
        public string OptionalField5 { get; set; }

        /// <summary>
        /// Gets/Sets selection page overwrite
        /// </summary>
        public bool IsSelectionPageOverwrite { get; set; }

        /// <summary>
        /// Gets/Sets Default Export Format
        /// </summary>
        public FormatType DefaultExportFormat { get; set; }

        /// <summary>
        /// Gets/Sets Start Day
        /// </summary>
        public WeekDays StartDay { get; set; }

        /// <summary>
        /// Gets/Sets Link To Open Type
        /// </summary>
        public LinkToOpenType LinkToOpenType { get; set; }

        /// <summary>
        /// Gets/Sets Is Email Notifications
        /// </summary>
        public bool IsEmailNotifications { get; set; }

        /// <summary>
        /// Gets/Sets Is App Notifications
        /// </summary>
        public bool IsAppNotifications { get; set; }

        /// <summary>
        /// Gets/Sets Date Format
        /// </summary>
        public string DateFormat { get; set; }

        /// <summary>
        /// Gets/Sets Time Format
        /// </summary>
        public string TimeFormat { get; set; }

        /// <summary>
        /// Gets/Sets Open On Log In
        /// </summary>
        public bool OpenOnLogIn { get; set; }

        /// <summary>
        /// Gets/Sets Default Tab
        /// </summary>
        public string DefaultTab { get; set; }

        /// <summary>
        /// Gets/Sets LPElement ID
        /// </summary>
        public string LPElementID { get; set; }

        /// <summary>
        /// Gets/Sets LP Type
        /// </summary>
        public string LPType { get; set; }

        /// <summary>
        /// Gets/Sets LP Parent ID
        /// </summary>
        public string LPParentID { get; set; }
    }
}
