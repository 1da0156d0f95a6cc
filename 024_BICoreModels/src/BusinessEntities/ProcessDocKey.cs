/*
 * Pairs a document id with its type. There is no Equals or GetHashCode override, so two keys with
 * the same values still compare by reference.
 */
namespace BICoreModels.BusinessEntities
{

    public class ProcessDocKey
    {
        public ProcessDocKey() { }
        public ProcessDocKey(string id, GenerateDocumentType type)
        {
            Id = id;
            Type = type;
        }

        public string Id { get; set; }
        public GenerateDocumentType Type { get; set; }
    }
}
