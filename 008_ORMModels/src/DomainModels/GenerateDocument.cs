/*
 * Describes a document type that can be generated: its id, description, file extension, document
 * type enum and type id.
 */
using BICoreModels;
using BICoreModels.DomainModel;

namespace ORMModels.DomainModels
{
    public class GenerateDocument : Entity<string>, IAggregateRoot 
    {

        
        /// <summary>
        /// Private, so code outside the class can only create one through the public constructor,
        /// which sets every property.
        /// </summary>
        private GenerateDocument() : base() { }
        public GenerateDocument(string id, string desc, string fileextension, GenerateDocumentType documenttype, string documentTypeId)
        { 
            ID = id; 
            FileDescription = desc; 
            FileExtension = fileextension; 
            DocumentType = documenttype;
            DocumentTypeID = documentTypeId;
        }


        public new string ID
        {
            get { return Id; }
            set { Id = value; }
        }
        /// <summary>
        /// The string properties start empty rather than null.
        /// </summary>
        public string FileDescription { get; set; } = string.Empty;
        public string FileExtension { get; set; } = string.Empty;
        public string DocumentTypeID { get; set; } = string.Empty;
        public GenerateDocumentType DocumentType { get; set; } 
        private string _cubeTableName = string.Empty;
    }
}
