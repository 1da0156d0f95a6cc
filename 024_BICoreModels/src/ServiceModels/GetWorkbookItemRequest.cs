/*
 * Names one workbook by id, together with the login token for the call.
 */
namespace BICoreModels.ServiceModels
{
    public class GetWorkbookItemRequest
    {
        public string LoginToken { get; set; }

        public string WorkbookId { get; set; }
    }
}
