/*
 * Holds one key and its text value; lists of these carry names and titles in ReportViewEntity and
 * SectionTitleEntity.
 */
namespace BICoreModels.BusinessEntities
{
    public class TranslatedContent
    {
        public string Key { get; set; }
        public string Value { get; set; }

        public TranslatedContent()
        {
        }

        public TranslatedContent(string key, string value)
        {
            Key = key;
            Value = value;
        }
    }
}
