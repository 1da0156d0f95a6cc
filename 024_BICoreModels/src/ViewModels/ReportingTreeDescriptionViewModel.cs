/*
 * Pairs a reporting tree's identifier with its description text.
 */
namespace BICoreModels.ViewModels
{
    public class ReportingTreeDescriptionViewModel
    {
        public string Id { get; set; }

        public string Description { get; set; }
    }
}
