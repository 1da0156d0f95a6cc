/*
 * Pairs a login token with one WorkbookId string, both set after the empty constructor runs.
 */
namespace BICoreModels.ServiceModels
{
    public class CopyWorkbooksAndFoldersRequest
    {
        public string LoginToken { get; set; }

        public string WorkbookId { get; set; }

        public CopyWorkbooksAndFoldersRequest()
        {
        
        }
    }
}
