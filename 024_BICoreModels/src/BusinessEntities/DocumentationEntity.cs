/*
 * Identifies a generated document by id, file description, file format and document type. It can
 * map the document type to a central point resource kind and to a one-letter code.
 */
namespace BICoreModels.BusinessEntities
{
    public class DocumentationEntity
    {
        public string ID { get; set; }
        public string FileDescription { get; set; }
        public FormatType FileExtension { get; set; }

        public GenerateDocumentType DocumentType { get; set; }
        public string DocTypeID { get; set; }

        /// <summary>
        /// Any type not named in a case, including future enum values, falls back to the process
        /// resource, the same result as Process.
        /// </summary>
        public CentralPointResourceType GetCPResourceOfDocumentType()
        {
            switch (DocumentType)
            {

                case GenerateDocumentType.Dashboard:
                    return CentralPointResourceType.necdashboarddoc;
                case GenerateDocumentType.Process:
                    return CentralPointResourceType.necprocessdoc;
                case GenerateDocumentType.View:
                    return CentralPointResourceType.necviewdoc;
                case GenerateDocumentType.Report:
                    return CentralPointResourceType.necreportdoc;
                default: return CentralPointResourceType.necprocessdoc;
            }
        }
        /// <summary>
        /// Maps Process, Dashboard, Report and View to 'P', 'D', 'R' and 'V'. Any other type also
        /// gives 'P', so the letter cannot always be turned back into the type.
        /// </summary>
        public char GetCharOfDocumentType()
        {
            switch (DocumentType)
            {
                case GenerateDocumentType.Process:
                    return 'P';                    
                case GenerateDocumentType.Dashboard:
                    return 'D';
                case GenerateDocumentType.Report:
                    return 'R';
                case GenerateDocumentType.View:
                    return 'V';
                default: return 'P';
            }
        }

    }
}
