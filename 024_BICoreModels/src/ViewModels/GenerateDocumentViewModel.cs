/*
 * Describes one generated document: its type, file name details, localized name, image, ID and raw
 * content bytes. Both constructors leave every property at its default.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Views;

namespace BICoreModels.ViewModels
{
    public class GenerateDocumentViewModel
    {
        public string FileDescription { get; set; }
        public GenerateDocumentType DocumentType { get; set; }
        public MultilangResourceEntity GeneratedDocumentName { get; set; }
        public string DocumentTypeId { get; set; }
        public string FileImage { get; set; }
        public string FileExtension { get; set; }
        public string ID { get; set; }
        public byte[] FileContent { get; set; }

        public GenerateDocumentViewModel()
        {
        }

        public GenerateDocumentViewModel(object id)
        {

        }
    }
}
