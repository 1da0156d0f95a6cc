/*
 * Pairs a culture code with its description text.
 */
namespace BICoreModels.ViewModels
{
    public class CultureViewModel
    {
        public string CultureCode { get; set; }
        public string Description { get; set; }
    }
}
