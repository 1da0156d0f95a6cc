/*
 * Names several documents by id in one request, along with a DocumentTypeId string, a
 * GenerateDocumentType value and a login token. The constructor stores the id array by reference.
 */
namespace BICoreModels.ServiceModels
{
    public class DeleteDocumentRequest
    {
        public DeleteDocumentRequest()
        { 
        
        }

        public DeleteDocumentRequest(string loginToken, string[] documentIds, string documentTypeId, GenerateDocumentType documentType)
        {
            LoginToken = loginToken;
            DocumentIds = documentIds;
            DocumentTypeId = documentTypeId;
            DocumentType = documentType;
        }

        public string LoginToken { get; set; }

        public string[] DocumentIds { get; set; }

        public string DocumentTypeId { get; set; }

        public GenerateDocumentType DocumentType { get; set; }
    }
}
