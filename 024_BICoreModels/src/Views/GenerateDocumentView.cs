/*
 * Describes a document to generate by its id, file description, file extension, document type id
 * and document type.
 */
namespace BICoreModels.Views
{
    public class GenerateDocumentView
    {
        public string ID { get; set; }

        public string FileDescription { get; set; }

        public string FileExtension { get; set; }

        public string DocTypeId { get; set; }

        public GenerateDocumentType DocumentType { get; set; }
    }
}
