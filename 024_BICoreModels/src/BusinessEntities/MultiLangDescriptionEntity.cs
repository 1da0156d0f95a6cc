/*
 * One language's description of a resource, keeping the original text beside the edited one and a
 * Changed value.
 */
namespace BICoreModels.BusinessEntities
{
    public class MultiLangDescriptionEntity
    {
        public string LangCode { get; set; }
        public string LangDescription { get; set; }
        public string Description { get; set; }       
        public string DescriptionOriginal { get; set; }
        public string Changed { get; set; }
    }
}
