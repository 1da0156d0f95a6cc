/*
 * Holds a tree filter's identifier, its position in filter order and its GlobalParameter string.
 */
namespace BICoreModels.ViewModels
{
    public class ReportingTreeFilterViewModel
    {
        public string Id { get; set; }

        public int FilterOrder { get; set; }

        public string GlobalParameter { get; set; }
    }
}
