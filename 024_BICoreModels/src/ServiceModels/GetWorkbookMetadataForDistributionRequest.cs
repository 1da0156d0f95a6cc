/*
 * Serializable request that names a workbook by id, along with the login token; each property
 * simply reads and writes its private backing field.
 */
namespace BICoreModels.ServiceModels
{
    /// <summary>
    /// Runtime serializers that honour this attribute copy the private fields, so _loginToken and
    /// _workbookId are the names they store.
    /// </summary>
    [System.Serializable]
    public class GetWorkbookMetadataForDistributionRequest
    {
        private string _loginToken;
        private string _workbookId;

        public string LoginToken
        {
            get
            {
                return _loginToken;
            }
            set
            {
                _loginToken = value;
            }
        }

        public string WorkbookId
        {
            get
            {
                return _workbookId;
            }
            set
            {
                _workbookId = value;
            }
        }

    }
}
