/*
 * Sends one WorkbookView as the item to delete, with a login token, both set after creation.
 */
using BICoreModels.Views;

namespace BICoreModels.ServiceModels
{
    public class DeleteWorkbookItemRequest
    {
        public string LoginToken { get; set; }

        public WorkbookView ItemToDelete { get; set; }
        public DeleteWorkbookItemRequest()
        {
        
        }
    }
}
