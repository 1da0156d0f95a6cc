/*
 * Maps a section that shows a worksheet view to a model and back. It carries the header fields
 * plus the process and view IDs held in the WorksheetViewEntity content.
 */
using BICoreModels.BusinessEntities;

namespace BICoreModels.ViewModels
{
    /// <summary>
    /// Represents a Worksheet section model 
    /// </summary>
    public class WorksheetSectionViewModel
    {
        public string ID { get; set; }
        
        public string Name { get; set; }
        
        public bool IsMasterSection { get; set; }
        
        public string ProcessID { get; set; }
        
        public string ViewID { get; set; }

        public string OriginalViewID { get; set; }
        
        public int TopMargin { get; set; }

        public string BackgroundColor { get; set; }

        public WorksheetSectionViewModel() { }

        /// <summary>
        /// Precondition: ContentView must be a WorksheetViewEntity, because the direct casts throw
        /// InvalidCastException otherwise. OriginalViewID is set by neither mapping.
        /// </summary>
        public WorksheetSectionViewModel(SectionEntity section) 
        {
            // BackgroundColor starts empty here and is not written back by ToSectionEntity, so it
            // exists only on the model.
            this.BackgroundColor = string.Empty;
            this.ID = section.Id;
            this.Name = section.Name;
            this.IsMasterSection = section.IsMasterSection;
            this.ProcessID = ((WorksheetViewEntity)section.ContentView).ProcessID;
            this.TopMargin = section.TopMargin;
            this.ViewID = ((WorksheetViewEntity)section.ContentView).ViewID;
        }

        /// <summary>
        /// Unlike the title and custom calculation mappings, this one carries IsMasterSection
        /// through. ContentType is always Worksheet.
        /// </summary>
        public SectionEntity ToSectionEntity() 
        {
            return new SectionEntity
            {
                Id = this.ID,
                Name = this.Name,
                IsMasterSection = this.IsMasterSection,
                ContentView = new WorksheetViewEntity
                {
                    ProcessID = this.ProcessID,
                    ViewID = this.ViewID
                },
                ContentType = ContentType.Worksheet,
                TopMargin = this.TopMargin
            };
        }
    }
}
