/*
 * Gathers a user's identity, role, language, culture, domain, landing page, notification and
 * export settings, plus a derived UserTypeDisplay label. Every property is virtual except
 * UserTypeDisplay and RequiresLicenseValidation, so a subclass can override all the others.
 */
using System;

namespace BICoreModels.ViewModels
{
    public class UserViewModel
    {
        public virtual string UserID { get; set; }
        public virtual string Name { get; set; }
        public virtual string UserName { get; set; }
        public virtual string Email { get; set; }
        public virtual int DisplayLevel { get; set; }
        public virtual int EditLevel { get; set; }
        /// <summary>
        /// Language, Culture, GeneralRole, DefaultProcessRole and Domain are nested view models and
        /// stay null until assigned.
        /// </summary>
        public virtual LanguageViewModel Language { get; set; }
        public virtual CultureViewModel Culture { get; set; }
        public virtual bool IsApproved { get; set; }
        public virtual bool IsLockedOut { get; set; }

        public virtual GeneralRoleViewModel GeneralRole { get; set; }
        public virtual ProcessRoleViewModel DefaultProcessRole { get; set; }
        public virtual bool IsActiveDirectoryUser { get; set; }
        /// <summary>
        /// Defaults to the enum's zero value, which UserTypeDisplay then formats like any other
        /// value.
        /// </summary>
        public virtual UserType UserType { get; set; }
        public string UserTypeDisplay
        {
            get
            {
                // Removes every "_User" occurrence, then turns the remaining underscores into
                // spaces; for example, an enum name A_B_User becomes "A B", and a value with no
                // enum name shows as its digits.
                return UserType.ToString().Replace("_User", "").Replace("_", " ");
            }
        }
        public virtual bool WorksheetAutoGreyTones { get; set; }
        public virtual DomainViewModel Domain { get; set; }

        //Optional fields for user
        public virtual string OptionalField1 { get; set; }
        public virtual string OptionalField2 { get; set; }
        public virtual string OptionalField3 { get; set; }
        public virtual string OptionalField4 { get; set; }
        public virtual string OptionalField5 { get; set; }
        public virtual string DateFormat { get; set; }
        public virtual string TimeFormat { get; set; }
        public virtual bool ShowCommandCenter { get; set; }
        public virtual string DefaultCommandCenterTab { get; set; }
        public virtual string LandingPageId { get; set; }
        public virtual string LandingPageType { get; set; }
        public virtual string LandingPageParentId { get; set; }
        public virtual bool EmailNotifications { get; set; }
        public virtual bool AppNotifications { get; set; }
        public virtual bool IsSelectionPageOverwrite { get; set; }
        public virtual FormatType DefaultExportFormat { get; set; }
        public virtual string CopiedUserProfileId { get; set; }
        public virtual WeekDays StartDay { get; set; }
        public virtual LinkToOpenType LinkToOpenType { get; set; }
        public virtual bool Expired { get; set; }
        public bool RequiresLicenseValidation { get; set; }
    }
}
