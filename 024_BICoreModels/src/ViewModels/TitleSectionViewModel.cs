/*
 * Maps a title section to a model and back. It carries the section header plus the translated
 * title list and height held in the SectionTitleEntity content.
 */
using BICoreModels.BusinessEntities;
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents a Title section model 
    /// </summary>
    public class TitleSectionViewModel
    {
        public string ID { get; set; }

        public string Name { get; set; }

        public int TopMargin { get; set; }

        public List<TranslatedContent> HtmlContent { get; set; }

        public double Height { get; set; }

        public TitleSectionViewModel() { }

        public TitleSectionViewModel(SectionEntity title) 
        {
            // A null section leaves every property at its default. Otherwise ContentView must be a
            // SectionTitleEntity: the as-casts yield null for any other type, and reading from
            // that null throws.
            if (title != null) 
            {
                this.ID = title.Id;
                this.Name = title.Name;
                // The list is assigned by reference, so the model and the entity share one list of
                // translations.
                this.HtmlContent = (title.ContentView as SectionTitleEntity).TranslatedTitles;
                this.Height = (title.ContentView as SectionTitleEntity).Height;               
                this.TopMargin = title.TopMargin;
            }
        }

        /// <summary>
        /// Always rebuilds a non-master title section, because IsMasterSection is not stored on the
        /// model.
        /// </summary>
        public SectionEntity ToTitleSectionEntity() 
        {
            return new SectionEntity
            {
                Id = this.ID,
                Name = this.Name,
                ContentType = ContentType.Title,
                IsMasterSection = false,
                TopMargin = this.TopMargin,
                ContentView = new SectionTitleEntity
                {
                    TranslatedTitles = this.HtmlContent,
                    Height = this.Height
                }
            };
           
        }
    }
}
