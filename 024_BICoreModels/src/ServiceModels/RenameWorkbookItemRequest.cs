/*
 * Pairs a login token with the workbook view that holds the renamed item.
 */
using BICoreModels.Views;
namespace BICoreModels.ServiceModels
{
    public class RenameWorkbookItemRequest
    {
        public string LoginToken { get; set; }
        public WorkbookView RenamedItem { get; set; }
        
    }
}
