/*
 * Page setup for consolidated reports, adding where page numbers go and their font size, which
 * starts at 10.
 */
namespace BICoreModels.BusinessEntities
{
    public class ConsolidationPageSetup : PageSetupBaseModel
    {
        public ConsolidationPageNumberLocation PageNumberLocation { get; set; }
        public int PageNumberFontSize { get; set; } = 10;
    }
}
