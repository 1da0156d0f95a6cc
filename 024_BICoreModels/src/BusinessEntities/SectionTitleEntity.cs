/*
 * Gives a section title as a list of translated texts, with a row height.
 */
using System.Collections.Generic;

namespace BICoreModels.BusinessEntities
{
    public class SectionTitleEntity : IViewElement
    {
        public List<TranslatedContent> TranslatedTitles { get; set; }
        public double Height { get; set; }

        public SectionTitleEntity()
        {
        }
    }
}
