/*
 * Holds a title as an HTML string with a visibility flag.
 */
namespace BICoreModels.BusinessEntities
{
    public class TitleEntity
    {
        public bool IsTitleVisible { get; set; }
        public string TitleHtml { get; set; }

        public TitleEntity()
        {
        }
    }
}
