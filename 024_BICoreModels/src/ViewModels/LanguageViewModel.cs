/*
 * Pairs a language code with its description text.
 */
namespace BICoreModels.ViewModels
{
    public class LanguageViewModel
    {
        public string LanguageCode { get; set; }
        public string Description { get; set; }
    }
}
