/*
 * A document ID together with its document type and type ID.
 */
using Newtonsoft.Json;

namespace BICoreModels.ViewModels
{
    public class UniqueDocumentIDViewModel
    {
        public string DocumentTypeID { get; set; }

        public GenerateDocumentType DocumentType { get; set; }
        public string DocumentID { get; set; }

        public UniqueDocumentIDViewModel() { }
    }
}
