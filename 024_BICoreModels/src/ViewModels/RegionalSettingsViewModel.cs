/*
 * Holds regional choices as four strings: content language, culture, date format and time format.
 */
namespace BICoreModels.ViewModels
{
    public class RegionalSettingsViewModel
    {
        public string ContentLanguage { get; set; }
        public string Culture { get; set; }
        public string DateFormat { get; set; }
        public string TimeFormat { get; set; }
    }
}
