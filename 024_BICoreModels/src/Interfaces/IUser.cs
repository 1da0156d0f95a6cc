/*
 * Describes a user account: id, name and domain, contact details, approval and lockout state,
 * account timestamps, language codes and their content, date and time formats, a default tab, an
 * open-on-login flag, LP element settings and group names.
 */
using System;
using System.Collections.Generic;

namespace BICoreModels.Interfaces
{
    public interface IUser
    {
        string ID { get; set; }
        string UserName { get; set; }
        string Domain { get; set; }

        string Description { get; set; }
        string Email { get; set; }
        string Comment { get; set; }
        bool IsApproved { get; set; }
        bool IsLockedOut { get; set; }
        /// <summary>
        /// These DateTime members are not nullable, so an implementation must hold some value even
        /// for events that never happened.
        /// </summary>
        DateTime CreationDate { get; set; }
        DateTime LastLogin { get; set; }
        DateTime LastActivityDate { get; set; }
        DateTime LastPasswordChanged { get; set; }
        DateTime LastLockedOut { get; set; }
        string LanguageCode { get; set; }
        string DefaultLanguageCode { get; set; }

        string LanguageCodeContent { get; set; }
        string DefaultLanguageCodeContent { get; set; }

        string DateFormat { get; set; }
        string TimeFormat { get; set; }
        string DefaultTab { get; set; }
        bool OpenOnLogIn { get; set; }

        string LPElementID { get; set; }
        string LPType { get; set; }
        string LPParentID { get; set; }            

        List<string> Groups { get; set; }
    }
}
