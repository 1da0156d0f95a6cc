/*
 * Holds a user's preferences: an open-on-login flag, a default tab, a landing page element given
 * by id, type and parent id, an overwrite flag, a default export format, the week start day and a
 * link open type.
 */
namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents the preference settings of a user
    /// </summary>
    public class PreferencesSettingsViewModel
    {
        public bool OpenOnLogIn { get; set; }

        public string DefaultTab { get; set; }

        public string LPElementID { get; set; }

        public string LPType { get; set; }

        public string LPParentID { get; set; }

        public bool IsSelectionPageOverwrite { get; set; }

        public FormatType DefaultExportFormat { get; set; }

        public WeekDays StartDay { get; set; }

        public LinkToOpenType LinkToOpenType { get; set; }
    }
}
