/*
 * Holds a user's profile, preferences, notification flags and membership status fields, most of
 * them plain auto-properties. Language defaults are "EN" for the code and "en" for content, and
 * LanguageCodeContent falls back to the content default when it holds an empty string.
 */
using System;
using System.Collections.Generic;


namespace BICoreModels.BusinessEntities
{
    public class UserEntity : BICoreModels.Interfaces.IUser
    {
        #region Interface implementation

        public string Description { get; set; }
        public string ID { get; set; }
        public string UserName { get; set; }
        public string Domain { get; set; }
        public bool IsActiveDirectory { get; set; }
        public bool IsViewerOnly { get; set; }
        public UserType UserType { get; set; }
        public bool WorksheetAutoGreyTones { get; set; }
        public string Culture { get; set; }

        public string DateFormat { get; set; }
        public string TimeFormat { get; set; }
        public bool OpenOnLogIn { get; set; }
        public string DefaultTab { get; set; }
        public string Email { get; set; }
        public string LPElementID { get; set; }
        public string LPType { get; set; }
        public string LPParentID { get; set; }
        public string Comment { get; set; }

        //MemberShip properties

        public bool IsApproved { get; set; }
        public bool IsLockedOut { get; set; }
        /// <summary>
        /// These DateTime properties read as DateTime.MinValue until assigned.
        /// </summary>
        public DateTime CreationDate { get; set; }
        public DateTime LastLogin { get; set; }
        public DateTime LastActivityDate { get; set; }
        public DateTime LastPasswordChanged { get; set; }
        public DateTime LastLockedOut { get; set; }
        public string AgreementVersionSigned { get; set; }
        public string LanguageCode { get; set; }
        public string DefaultLanguageCode { get; set; } = "EN";
        public string DefaultLanguageCodeContent { get; set; } = "en";

        /// <summary>
        /// The backing field starts as null, so the getter returns null until a value is set.
        /// </summary>
        string _languageCodeContent;
        public string LanguageCodeContent
        {
            get
            {
                // Only an empty string triggers the fallback: "" returns
                // DefaultLanguageCodeContent ("en" unless changed), null stays null, and "fr"
                // stays "fr".
                if (_languageCodeContent != null && _languageCodeContent.Length == 0)
                    return DefaultLanguageCodeContent;
                else
                    return _languageCodeContent;
            }
            set
            {
                _languageCodeContent = value;
            }
        }

        /// <summary>
        /// Has no initializer, so Groups is null until assigned.
        /// </summary>
        public List<string> Groups { get; set; }
        public bool IsNotificationsActive { get; set; }

        public bool IsEmailNotifications { get; set; }

        public bool IsAppNotifications { get; set; }

        public bool IsSelectionPageOverwrite { get; set; }

        public FormatType DefaultExportFormat { get; set; }

        public WeekDays StartDay { get; set; }

        public LinkToOpenType LinkToOpenType { get; set; }

        public bool Expired { get; set; }


        #endregion
    }
}
